' Counts the lines of a text file for display. Setting Num_Recs with a file path (not a number)
' reads the whole file and stores the count, and reading Num_Recs returns that count with
' thousands separators. File_Name only holds a path and plays no part in the count.
Option Strict Off
Option Explicit On 
Public Class File_IO
    Private sFile As String
    Private lNumLines As Long
    Private sL1, sL2 As String
    Private s1, s2 As String

    Private Function SetFileName(ByVal sFN As String) As String
        sFile = sFN
    End Function

    Public Property File_Name() As String
        Get
            File_Name = sFile
        End Get
        Set(ByVal Value As String)
            SetFileName(Value)
        End Set
    End Property

    Private Function SetNumLines(ByVal sFN As String) As String
        lNumLines = lCountLinesInTextFile(sFN)
    End Function

    Public Property Num_Recs() As String
        Get
            ' A missing file stores -1, which this shows as "-1".
            Num_Recs = Format(lNumLines, "#,###")
        End Get
        Set(ByVal Value As String)
            SetNumLines(Value)
        End Set
    End Property

    Private Function lCountLinesInTextFile(ByVal sFileName As String) As Long

        Dim streamReader As IO.StreamReader
        Dim sLine As String
        Dim lLineCount As Long

        If Not System.IO.File.Exists(sFileName) Then
            MessageBox.Show("""" & sFileName & """" & " does not exist!", "ERROR", MessageBoxButtons.OK)
            Return -1
        End If

        ' The count gains one for the first read and one for each later read, including the final
        ' read that returns Nothing, so one is taken off at the end: a three-line file reaches 4
        ' and returns 3, and an empty file returns 0.
        streamReader = IO.File.OpenText(sFileName)
        sLine = streamReader.ReadLine
        lLineCount = lLineCount + 1
        Do Until sLine Is Nothing
            sLine = streamReader.ReadLine
            lLineCount = lLineCount + 1
            ' Lets the form process pending events while a large file is read.
            Application.DoEvents()
        Loop
        streamReader.Close()
        lCountLinesInTextFile = lLineCount - 1
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Function
End Class
