''' <summary>
''' Checks that File_IO.Num_Recs, once set to a file path, reads back that file's line count as
''' text.
''' </summary>
Public Class FileIOTests

    <Fact>
    Public Sub NumRecsCountsTheLinesWithThousandsSeparators()
        Dim sFile As String = Path.GetTempFileName()
        Dim FIO As New File_IO
        Try
            File.WriteAllLines(sFile, Enumerable.Repeat("line", 1234))
            FIO.Num_Recs = sFile
            Assert.Equal("1,234", FIO.Num_Recs)
            File.WriteAllText(sFile, "")
            FIO.Num_Recs = sFile
            ' An empty file reads back as an empty string rather than "0".
            Assert.Equal("", FIO.Num_Recs)
        Finally
            File.Delete(sFile)
        End Try
    End Sub
End Class
