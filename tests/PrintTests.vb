''' <summary>Print Original and Print Duplicate, read back from the Crystal Reports stand-in's output.</summary>
Public Class PrintTests
    <Theory>
    <InlineData("cmdPrvw", "ORIGINAL")>
    <InlineData("cmdPrnt", "DUPLICATE")>
    Public Sub PrintsTheShownDc(ByVal button As String, ByVal copyType As String)
        ' Deleting the print file first ensures that the lines read below come only from this
        ' click.
        Dim printed As String = Configuration.ConfigurationManager.AppSettings("CrystalPrintFile")
        IO.File.Delete(printed)
        Using s As New Screen("25/RT-MS/0001")
            s.Click(button)
        End Using
        ' The output is expected to be four lines, with the copy type on the third and the
        ' document's fields, separated by " | ", on the fourth.
        Dim lines = IO.File.ReadAllLines(printed)
        Assert.Equal("CopyType = " & copyType, lines(2))
        Assert.Equal(4, lines.Length)
        Assert.Contains("vochno=25/RT-MS/0001 |", lines(3))
        Assert.Contains("| prtyname=Alpha Stores |", lines(3))
        Assert.Contains("| itemcode=101 |", lines(3))
        Assert.Contains("| qty=30 |", lines(3))
    End Sub
End Class
