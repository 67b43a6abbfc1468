Option Strict Off
Option Explicit On

''' <summary>
''' The records TFDT_BDRCERR_set writes a check's error figures with (TFDTREC is the TFDT record,
''' TFDATA): a line, a whole circle, or an arc given as its start record and an end record that
''' names the start record. They are laid down as formDRC writes the same figures: a circle as one
''' typ 3 record, an arc as a typ 4 record holding both angles followed by the typ 5 chord between
''' its ends.
''' </summary>
Partial Public Class formDRC2

    ''' <summary>The radius list of a new circle aperture (Apt.Add).</summary>
    Private DO_DATA_D() As Single

    ''' <summary>DRC_ERRDT.TYP: 0 a line, otherwise an arc.</summary>
    Private Enum CurvType
        Line = 0
        Arc = 1
    End Enum
    ''' <summary>The record's psg.</summary>
    Private Enum RPSGSET
        Single_Set = 0
    End Enum
    Private Enum EDGETYPE
        NonEdge = 0
    End Enum
    ''' <summary>Where a record was written.</summary>
    Private Structure TFDTIDX
        Dim Index As Integer
    End Structure

    Private Function NewTFDTREC(ByVal L As Short, ByVal RID As Byte, ByVal typ As Byte, ByVal DCD As Short, ByVal GNO As Short, ByVal SGN As Byte, ByVal Lzok As Byte, ByVal HZOK As Byte, ByVal psg As RPSGSET) As TFDTREC
        Dim rec As New TFDTREC
        rec.Initialize()
        rec.flg = 1
        rec.IID = 2
        rec.L = L
        rec.RID = RID
        rec.typ = typ
        rec.POJ = 1
        rec.DCD = DCD
        rec.GNO = GNO
        rec.SGN = SGN
        rec.Lzok = Lzok
        rec.HZOK = HZOK
        rec.psg = psg
        Return rec
    End Function

    ''' <summary>
    ''' A line from (X1, Y1) to (X2, Y2); the heights Z1 and Z2 are not kept.
    ''' </summary>
    Private Function CreateLineTFDTREC(ByVal L As Short, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByVal RID As Byte, ByVal DCD As Short, ByVal GNO As Short, ByVal SGN As Byte, ByVal Lzok As Byte, ByVal HZOK As Byte, ByVal psg As RPSGSET, ByVal edge As EDGETYPE) As TFDTREC
        Dim rec As TFDTREC = NewTFDTREC(L, RID, 1, DCD, GNO, SGN, Lzok, HZOK, psg)
        rec.R(0) = X1
        rec.R(1) = Y1
        rec.R(2) = X2
        rec.R(3) = Y2
        Return rec
    End Function

    ''' <summary>
    ''' An arc of centre (CX, CY) and radius R. A start record (no Link, "") is a whole circle at
    ''' Angle. An end record names its start record by Link: the start record, already written,
    ''' becomes the arc from its angle to Angle, and the record returned is the chord between the
    ''' arc's ends.
    ''' </summary>
    Private Function CreateArcTFDTREC(ByVal L As Short, ByVal CX As Double, ByVal CY As Double, ByVal Link As Object, ByVal R As Double, ByVal StartSide As Short, ByVal EndSide As Short, ByVal Link2 As Integer, ByVal Angle As Double, ByVal Z1 As Double, ByVal Z2 As Double, ByVal DCD As Short, ByVal GNO As Short, ByVal SGN As Byte, ByVal Lzok As Byte, ByVal HZOK As Byte, ByVal psg As RPSGSET, ByVal edge As EDGETYPE) As TFDTREC
        Dim rec As TFDTREC
        If CStr(Link) = "" Then
            rec = NewTFDTREC(L, 1, 3, DCD, GNO, SGN, Lzok, HZOK, psg)
            rec.R(0) = CX
            rec.R(1) = CY
            rec.R(2) = R
            rec.R(3) = Angle
            rec.R(4) = Angle
            Return rec
        End If
        Dim start As TFDTREC = BoadFileModule.TF_DT(CInt(Link))
        start.RID = 2
        start.typ = 4
        start.R(4) = Angle
        DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.SetAt(CInt(Link), start)
        rec = NewTFDTREC(L, 4, 5, DCD, GNO, SGN, Lzok, HZOK, psg)
        rec.R(0) = CX + R * Math.Cos(start.R(3))
        rec.R(1) = CY + R * Math.Sin(start.R(3))
        rec.R(2) = CX + R * Math.Cos(Angle)
        rec.R(3) = CY + R * Math.Sin(Angle)
        Return rec
    End Function

    ''' <summary>
    ''' Writes rec at EP of the layer's chain (TFDT_set), moving EP and CNT on.
    ''' </summary>
    Private Function TFDT_set(ByVal rec As TFDTREC, ByRef EP As Single, ByRef CNT As Short) As TFDTIDX
        BoadFileModule.TFDT = rec
        BoadFileModule.TFDT_set(EP, CNT, 0)
        Return New TFDTIDX With {.Index = CInt(BoadFileModule.EP_Save)}
    End Function

    Private Function GetTfdtData(ByVal index As Integer) As TFDTREC
        Return BoadFileModule.TF_DT(index)
    End Function
End Class
