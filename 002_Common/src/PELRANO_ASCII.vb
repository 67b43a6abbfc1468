''' <summary>
''' Defines nested record types that share one contract from BASE_CLASS: a record is filled from
''' string fields through SetData and written to a StreamWriter through Print, and both return an
''' Integer. The outer class keeps layer and via records in two private lists, while PIN and PART
''' hold only private fields and sit outside that contract.
''' </summary>
Public Class PELRANO_ASCII
    Public MustInherit Class BASE_CLASS
        Public MustOverride Function Print(ByVal Writer As System.IO.StreamWriter) As Integer
        Public MustOverride Function SetData(ByVal ParamArray datas() As String) As Integer

    End Class
    Private LAYERS As New List(Of LAYER)
    Private VIAS As New List(Of VIA)
    Public Class LAYER
        Inherits BASE_CLASS
        Private PNo As Integer
        Private LType As String
        Private LNo As New List(Of Integer)
        Private GLNo As New List(Of Integer)
        Public Overrides Function Print(ByVal Writer As System.IO.StreamWriter) As Integer

        End Function

        Public Overrides Function SetData(ByVal ParamArray datas() As String) As Integer

        End Function

    End Class
    Public Class VIA
        Inherits BASE_CLASS
        Private Name As String
        Private HOLE_FROM As Integer
        Private HOLE_TO As Integer
        ''' <summary>
        ''' Unlike the lists in LAYER, this list is not created on construction, so it stays Nothing
        ''' until something assigns it.
        ''' </summary>
        Private LAND_CODE As List(Of Integer)
        Public Overrides Function Print(ByVal Writer As System.IO.StreamWriter) As Integer

        End Function

        Public Overrides Function SetData(ByVal ParamArray datas() As String) As Integer

        End Function

    End Class
    Public Class PIN
        Private Name As String
        Private X As Double
        Private Y As Double
    End Class
    Public Class PART
        Private Name As String

    End Class

End Class
