''' <summary>
''' Numbers of the UI strings (ResourcesGetString) that frmLayerName names: StringN is string N;
''' MSG_SaveUpdate is the save-changes question the main window asks on exit (3614); the ODB++ output
''' dialog's captions (ODBOut) take free numbers from 30001, as the string table is absent.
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
    ODB_head = 30001
    ODBP_Poject = 30002
    ODBP_ProdutName = 30003
    ODBP_StepName = 30004
    ODBP_SourceVersion = 30005
    ODBP_Unit = 30006
    ODBP_Inch = 30007
    ODBP_millimeter = 30008
    ODBP_SpaceCoordinate = 30009
    ODBP_output_path = 30010
    btnRef = 30011
    btnBSet = 30012
    btnNCSET = 30013
    ODBP_ComponentSet = 30014
    ODBP_AttributeNamePlan = 30015
    ODBP_SurfaceAD = 30016
    ODBP_BothSideAD = 30017
    ODBP_BackAD = 30018
    ODBP_AttributeNameStep = 30019
    ODBP_Current = 30020
    ODBP_AllStep = 30021
    ODBP_LayerSet = 30022
    ODBP_layer = 30023
    ODBP_PosiNega = 30024
    ODBP_POSITIVE = 30025
    ODBP_NEGATIVE = 30026
    ODBP_Att = 30027
    ODBP_AttSource = 30028
    ODBP_Source = 30029
    ODBP_DrillLayerset = 30030
    ODBP_DrillNo = 30031
    ODBP_Dlstep = 30032
    ODBP_LayerSetupData = 30033
    ODBP_netlist = 30034
    ODBProfile = 30035
    B_profil = 30036
    B_rt = 30037
    ODBP_Write_file = 30038
    btnAdd = 30039
    btnDlt = 30040
    btnChange = 30041
    btnFileRead = 30042
    btnFileWrite = 30043
    btnInit_2 = 30044
    btnOK = 30045
    btnCANCEL = 30046
    btnCancel_2 = 30047
    btnDataOutPut = 30048
End Enum

''' <summary>
''' Numbers of the DRC windows' strings, as the rows of the DRC tabs read them elsewhere by number;
''' the special checks' names (m_str_special + check index) take free numbers.
''' </summary>
Friend Enum ResourcesName
    paragName = 2262
    m_str_RULE_NONE = 4981
    m_str_not_exec = 4974
    m_str_normal = 6868
    m_str_rule = 5985
    m_str_no_use = 5106
    m_str_special = 30101
End Enum
