''' <summary>
''' Declares named formats as Integer constants that Visual Basic numbers implicitly from 0 in
''' declaration order, so ComputerVision is 0 and Algorex is 1.
''' </summary>
Public Enum FormatList
    ComputerVision
    Algorex
    Cadneticks
    Calay
    Multi
    Inter
    Visura
    Vectron
    STELLER
    Allegro
    Future
    Dash4
    Ecad
    Ecad2
    CR2000
    HP_EDS
    Valid
    Workv
    Menter
    CR3000
    CadvanceA
    DK
    MM2
    Konsept
    Pads
    Mypcb
    CR5000
    Unnon1
    Protel
    CadvanceV
    Pads2000
    Edif200
    Wire_List
    CSI
    CSIEDA
    PadsPLogic
    CSIEDA5
    Protel2
    Steller2
    Calay90
    PCAD
    ORCADPCB2
    Unnon2
    Unnon3
    EAGLE
    Unnon4
    DesignSpark
    D2CAD
    Unnon5
    Unnon6
    DesignSpark2
    PadsLogic
    Unnon7
    PCAD_ASC
    Tango
    Unnon8
    Unnon9
    KiCad2
    Unnon10
    Unnon11
    ''' <summary>
    ''' STELLER_CAD is 60; inserting, removing or reordering any member above shifts the value of
    ''' every member after it.
    ''' </summary>
    STELLER_CAD
End Enum
