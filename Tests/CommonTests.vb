Imports Xunit
Imports Common

Public Class FileIOSplitTests
    <Fact>
    Public Sub SplitFileRoundTripPadsMissingFields()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "split_" & Guid.NewGuid().ToString("N") & ".csv")
        Dim output As New FileIOSplit.FileOutput(path, 2)
        output.SetSplit("A", "B", "C")
        output.SetSplit("X")
        output.Close()
        Dim input As New FileIOSplit.FileInput(path)
        Assert.Equal(New String() {"A", "B", "C"}, input.ReadSplitLine())
        Assert.Equal(New String() {"X", "", ""}, input.ReadSplitLine())
        Assert.Equal(-1, input.Peek)
        input.Close()
        IO.File.Delete(path)
    End Sub
End Class
