''' <summary>
''' Supplies procedures with the signatures the rest of the program calls, covering task handling,
''' journal, undo, zoom frame, recent files, selection move or copy, and pin and board display. None
''' of them does any work, so each call returns at once. Every ByRef argument comes back unchanged
''' because no body assigns to it. Only the two functions yield values, and both are constants:
''' CheckCryptModel gives True and CheckPTNExec gives False.
''' </summary>
Friend Module Dummy_Module

    ''' <summary>
    ''' Shared flag that starts False; no procedure in this module reads or changes it, so its value
    ''' rests wholly on other code.
    ''' </summary>
    Public ParaFlg As Boolean = False
    Public Sub CF_TASK_DISP()
    End Sub

    Public Sub CF_TFDT_SET(ByRef md As Short, ByRef RT As Short)
    End Sub

    Public Sub CF_WAIT()
    End Sub

    Public Sub CF_TASK_END()
    End Sub

    Public Sub CF_TASK_REF(ByRef TASKS As Short, ByRef ON2SW As Short)
    End Sub

    Public Sub CF_TASK_RUN(ByRef RT As Short)
    End Sub

    Public Sub CF_TASK_SET(ByRef mode As Short, ByRef pos As Short, ByRef CODE As Short)
    End Sub

    Public Sub CF_TFDT_PUT(ByRef mode As Short, ByRef TNO As Short, ByRef M0 As Single, ByRef NO As Single)
    End Sub

    Public Sub JOURNAL_PUT(ByRef MENU As String, ByRef m As Single, ByRef N As Single)
    End Sub

    ''' <summary>
    ''' A journal entry given as a record: the command's name (PNAME) and its count (Data).
    ''' </summary>
    Public Class CNTRLDT
        Public PNAME As String
        Public Data As Single
    End Class

    ''' <summary>
    ''' Overload of JOURNAL_PUT that takes one CNTRLDT record instead of separate name and number
    ''' arguments; overload resolution picks it when a record is passed, and like the other overload
    ''' it does nothing.
    ''' </summary>
    Public Sub JOURNAL_PUT(ByRef jcntrl As CNTRLDT)
    End Sub

    Public Sub CDblClick(ByRef Button As Short)
    End Sub

    Public Sub CMouseDown_add(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single, ByRef FM0 As Short)
    End Sub

    Public Sub KEY_MOUSE_PRE()
    End Sub

    Public Sub UNDO_PROC(ByRef act As Short)
    End Sub

    Public Sub UNDO_Reset()
    End Sub


    Public Sub ZOOM_WAKU(ByRef md As Short)
    End Sub

    Public Sub GetRecentFiles()
    End Sub

    Public Sub WriteRecentFiles(ByRef OpenFileName As Object)
    End Sub


    Public Sub SELECT_DATA_MOVE_OR_COPY(ByRef mode As Short, ByRef lay As Short, ByRef XX As Single, ByRef YY As Single)
    End Sub

    Public Sub ALL_SEL_DATA_MOVE_OR_COPY(ByRef mode As Short, ByRef lay As Short, ByRef XX As Single, ByRef YY As Single)
    End Sub

    Public Sub SOU_ALL_SELECT(ByRef mode As Short, ByRef lay As Short)
    End Sub
    Public Sub SOU_KAITEN_DATA_SET(ByRef X As Single, ByRef Y As Single)
    End Sub
    Public Sub SOU_PRC_MSG(ByRef k As Single)
    End Sub
    Public Sub TAN_ZH_SORT(ByRef mode As Short)
    End Sub
    Public Sub Ckaiten_Click()
    End Sub
    Public Sub CPART_TO_MAIN()
    End Sub
    Public Sub M_USER_ERR()
    End Sub
    ''' <summary>
    ''' Exit Sub as the only statement behaves the same as an empty body.
    ''' </summary>
    Public Sub CBUHIN_DRAG_DATA_SET(ByRef mode As Short, ByRef XX As Single, ByRef YY As Single)
        Exit Sub
    End Sub
    Public Sub CMAIN_TO_PART(ByRef act As Short)
        Exit Sub
    End Sub
    Public Sub NET_FILE_READ_and_WORK_SET(ByRef ref As String, ByRef IP As Single, ByRef OM_SW As Short)
    End Sub
    Public Sub REF_NO_CHECK_SET(ByRef mode As Short, ByRef MM As String)
    End Sub
    Public Sub M_MONITORT_CHECK(ByRef RT As Short)
        Exit Sub
    End Sub
    Public Sub CheckViaType()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Returns True for every NO, so any check built on it always passes.
    ''' </summary>
    Public Function CheckCryptModel(ByVal NO As Short) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Neither act nor ini is used; ini defaults to True when omitted.
    ''' </summary>
    Public Sub KaitenCtl(ByRef act As Boolean, Optional ByRef ini As Boolean = True)

    End Sub
    Public Sub DISP_TCN_NO(Optional ByRef mode As Short = 0)
        Exit Sub
    End Sub
    Public Sub DispNCPin(ByRef md As Short)
        Exit Sub
    End Sub
    Public Sub DispPSPin(ByRef md As Short)
        Exit Sub
    End Sub
    Public Sub SetBNetBtn()
        Exit Sub
    End Sub
    Public Sub BoardSizeRevision()
        Exit Sub
    End Sub
    Public Sub Dsp_WKArea(ByRef mode As Short, ByRef obj As Short)
        Exit Sub
    End Sub
    Public Sub SetItemWindow(ByRef Index As Short)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Returns False whatever the program state, so code gated on it never takes the True branch.
    ''' </summary>
    Public Function CheckPTNExec() As Boolean
        Return False
    End Function
    Public Sub Set_SOU_DISP_NO(ByRef SNO As Short)
        Exit Sub
    End Sub

    Public Sub SELECT_BRCH()
    End Sub
End Module
