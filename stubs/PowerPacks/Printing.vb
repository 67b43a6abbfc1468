' Stand-in for Microsoft.VisualBasic.PowerPacks (not on this machine): the VB6 Printers collection, as the parts use it.
Imports System.Drawing.Printing

Namespace Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

    ''' <summary>One installed printer.</summary>
    Public Class Printer
        Private ReadOnly _deviceName As String

        Friend Sub New(ByVal deviceName As String)
            _deviceName = deviceName
        End Sub

        Public ReadOnly Property DeviceName() As String
            Get
                Return _deviceName
            End Get
        End Property
    End Class

    ''' <summary>The installed printers, as the system lists them.</summary>
    Public Class PrinterCollection
        Private ReadOnly _printers As New List(Of Printer)

        Public Sub New()
            Try
                For Each name As String In PrinterSettings.InstalledPrinters
                    _printers.Add(New Printer(name))
                Next
            Catch ex As Exception
                ' no printing system: no printers
            End Try
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return _printers.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Printer
            Get
                Return _printers(Index)
            End Get
        End Property
    End Class

End Namespace
