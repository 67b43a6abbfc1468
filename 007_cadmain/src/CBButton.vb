''' <summary>
''' A check box shown as a toggle button (Appearance.Button): the main window's reference-name
''' buttons BH_T/BH_B and the D-code buttons of AP_TBL.
''' </summary>
Public Class CBButton
    Inherits System.Windows.Forms.CheckBox
End Class
