''' <summary>
''' Numbers of the UI strings (ResourcesGetString) that frmLayerName names: StringN is string N;
''' MSG_SaveUpdate is the save-changes question the main window asks on exit (3614).
''' </summary>
Friend Enum ResID
    String2842 = 2842
    String3051 = 3051
    String4522 = 4522
    String4547 = 4547
    String5736 = 5736
    String5884 = 5884
    String5919 = 5919
    String6511 = 6511
    String7453 = 7453
    String7577 = 7577
    String7580 = 7580
    String7581 = 7581
    String7582 = 7582
    String7583 = 7583
    String7585 = 7585
    String7586 = 7586
    String7587 = 7587
    String7588 = 7588
    String7589 = 7589
    String7590 = 7590
    String7597 = 7597
    MSG_SaveUpdate = 3614
End Enum
