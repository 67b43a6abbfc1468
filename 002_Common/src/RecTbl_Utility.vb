''' <summary>
''' Moves a cursor through TFDATA records from a RecTbl's start index bsr toward its end index ber.
''' An end of -1 with a valid start makes the range open-ended, and the walk then stops at a record
''' whose RID is 1 or 4, unless it is a flagged record with IID 9 or 10. NextRecord skips records
''' with flg 0 or IID 10, and it jumps to the index held in R0 of an IID 9 record.
''' </summary>
Public Class RecTbl_Utility
    Private r_sp As Integer
    Private r_cp As Integer
    Private r_ep As Integer
    Private r_ip As Integer
    Public Sub New(ByVal rc As RecTbl)
        Me.r_sp = rc.bsr
        Me.r_cp = rc.bsr
        Me.r_ep = rc.ber
        Me.r_ip = rc.ber
        If r_ep = -1 And r_sp >= 0 Then r_ep = Integer.MaxValue
    End Sub


    ''' <summary>
    ''' Go to next record
    ''' </summary>
    ''' <param name="dt">Record Data</param>
    ''' <returns>more record true/false</returns>
    ''' <remarks></remarks>
    Public Function NextRecord(ByRef dt() As TFDATA) As Boolean
        While (r_cp < r_ep)
            If (dt(r_cp).flg = 0) Then
                If (r_ip = -1 And (dt(r_cp).RID = 1 Or dt(r_cp).RID = 4)) Then Return False
                r_cp = r_cp + 1
                Continue While
            End If
            If (r_ip = -1 And (dt(r_cp).RID = 1 Or dt(r_cp).RID = 4) And Not (dt(r_cp).IID = 10 Or dt(r_cp).IID = 9)) Then Return False
            r_cp = r_cp + 1
            If dt(r_cp).IID = 9 Then
                ' Setting R0 - 1 means the next pass checks that record's flag and then steps onto
                ' record R0 itself.
                r_cp = dt(r_cp).R0 - 1
            ElseIf dt(r_cp).IID <> 10 Then
                Return True
            End If
        End While
        Return False
    End Function


    ''' <summary>
    ''' Get data of current record
    ''' </summary>
    ''' <param name="dt">Record Data</param>
    Public Function GetData(ByRef dt() As TFDATA) As TFDATA
        Return dt(r_cp)
    End Function
    Public Function GetRecord() As Integer
        Return Me.r_cp
    End Function
End Class
