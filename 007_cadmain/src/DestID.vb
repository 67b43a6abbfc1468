''' <summary>
''' Numbers of the UI strings (ResourcesGetString) that Print_Proc's hole drawing names: its
''' legend texts, the HPGL/printer button captions and the input-error message. The string table
''' is not in the repository, so these are free numbers past the ones the code names directly.
''' </summary>
Friend Enum DestID
    msg_m04 = 31004
    msg_m19 = 31019
    msg_m20 = 31020
    msg_m37 = 31037
    msg_m43 = 31043
    msg_m46 = 31046
    msg_m47 = 31047
    msg_m50 = 31050
    msg_m66 = 31066
    msg_m70 = 31070
End Enum
