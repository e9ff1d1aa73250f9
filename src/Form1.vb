' Scans a chosen folder, and optionally its subfolders, for files whose names end in "mbx", then
' splits each one into messages and writes every message to its own .txt file in the output
' folder. Each file name is built from the message's date, sender, subject and recipient. Settings
' are kept in the hashtable hshAppSettings: LoadConfig reads it from the config file through
' ConfigBinder at startup, and it is written back when the form closes or the program exits. The
' mailbox list sF is rebuilt whenever the mailbox folder or the subfolder checkbox changes, and
' ProcessMailBoxes reads from it. ReadFile and WriteEMail share the class-level message fields,
' and WriteEMail empties them after each write.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ComponentModel

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Dim sApplicationName As String
        Dim sProcessName As String

        'allow only one instance of program to be run
        sApplicationName = Process.GetCurrentProcess.MainModule.ModuleName
        sProcessName = System.IO.Path.GetFileNameWithoutExtension(sApplicationName)
        ' GetProcessesByName also returns this process, so a count above one means another copy is
        ' already running, and End stops this one at once.
        If Process.GetProcessesByName(sProcessName).Length > 1 Then
            End
        End If
    End Sub

    Private FIO As New File_IO

    ''' <summary>
    ''' Holds the full path of every mailbox that AddFiles accepted, in discovery order;
    ''' ProcessMailBoxes passes each one to ReadFile.
    ''' </summary>
    Dim sF As New ArrayList
    ''' <summary>
    ''' hshFileNames holds the names written by this export, so a message never overwrites another.
    ''' </summary>
    Dim hshFileNames As New Hashtable(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Counts the files written in the current export; ProcessMailBoxes resets it and ReadFile
    ''' shows it in the status bar.
    ''' </summary>
    Dim lNumEmailFiles As Long
    Dim bGetSubFolder As Byte
    ''' <summary>
    ''' Is True only while Form1_Load sets CheckBox1, so CheckBox1_CheckedChanged records the
    ''' setting without rescanning the folders.
    ''' </summary>
    Dim bLoading As Boolean
    ''' <summary>
    ''' sSubject, sFrom, sTo, sD (the date as yyyyMMdd) and the text in sEMail describe the message
    ''' ReadFile is building; WriteEMail turns them into one file.
    ''' </summary>
    Dim sSubject As String
    Dim sFrom As String
    Dim sTo As String
    Dim sD As String
    Dim sEMail As String
    Dim sFN As String
    Dim sLine As String
    Const cregRegistered = 0
    Const cregEvaluating = 1
    Const cregExpired = 2
    Const cregError = -99
    Dim bCancelflag As Boolean

    ''' <summary>
    ''' The order matters: the two files are checked before LoadConfig, settings are loaded before
    ''' any control reads them, and the mailbox scan finishes before a command-line export uses sF.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iAnswer As Integer
        ' With the trailing separator in place, later code can append a file name directly, as in
        ' sAppPath & "EUDORATOFILES.HLP".
        If Not modGeneral.sAppPath.EndsWith(Path.DirectorySeparatorChar.ToString) Then
            sAppPath = sAppPath & Path.DirectorySeparatorChar
        End If

        sProgramName = "Eudora To Files"
        sVersion = "1.2"
        Text = sProgramName & " " & sVersion
        sProductURL = "www.larkspurapps.example/eudoratofiles.html"
        sConfigFile = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\EudoraToFiles.cfg"
        sRegFile = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\EudoraToFiles.sys"
        ' If either file is missing, the program ends before any settings are read.
        If Not File.Exists(sRegFile) Or Not File.Exists(sConfigFile) Then
            MessageBox.Show("Please contact support@larkspurapps.example for further assistance!", "UNAUTHORIZED USAGE! (ERROR #1)", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        LoadConfig()

        ' A config with no "FirstRun" key gets defaults. InitializeAllSettings stores "FirstRun" =
        ' "No", so the next start takes the GetRegInfo branch instead.
        If hshAppSettings.Item("FirstRun") = Nothing Then
            InitializeAllSettings()
            SaveRegInfo()
        Else
            GetRegInfo()
        End If

        lblMailBoxesFolder.Text = hshAppSettings.Item("Main_MailBoxesFolder")
        lblOutputFolder.Text = hshAppSettings.Item("Main_OutputFolder")
        bLoading = True
        CheckBox1.Checked = hshAppSettings.Item("Main_GetSubFolderFlag")
        bLoading = False

        ' OK continues with the missing folder still shown in the label; Cancel ends the program.
        If Directory.Exists(lblOutputFolder.Text) = False Then
            iAnswer = MessageBox.Show(lblOutputFolder.Text & " does not exist!" & vbCrLf & "Please select an output folder.", "WARNING", MessageBoxButtons.OKCancel)
            If iAnswer = DialogResult.Cancel Then
                End
            End If
        End If
        sF.Clear()
        GetAllFilesInSubFolders(lblMailBoxesFolder.Text, "mbx", True)
        lblNumMB.Text = sF.Count
        Dim cl As String()
        cl = System.Environment.GetCommandLineArgs()
        ' Element 0 of GetCommandLineArgs is the program itself, so an upper bound above 0 means
        ' cl(1) exists and is taken as the output folder. A valid folder triggers a full export
        ' followed by End, without the form ever being shown.
        If cl.GetUpperBound(0) > 0 Then
            lblOutputFolder.Text = cl(1)
            If Not lblOutputFolder.Text.EndsWith(Path.DirectorySeparatorChar.ToString) Then
                lblOutputFolder.Text = lblOutputFolder.Text & Path.DirectorySeparatorChar
            End If
            If Directory.Exists(lblOutputFolder.Text) = False Then
                MessageBox.Show("""" & lblOutputFolder.Text & """" & " does not exist!  Please select output folder.", "ERROR")
            Else
                ProcessMailBoxes()
                End
            End If
        End If
        Menu = MainMenu1
        Dim wT As String
        Dim wL As String
        ' An empty value places the window at 0. Any other value must convert to Int16, so it must
        ' lie between -32768 and 32767.
        wT = hshAppSettings("Main_WindowsTop")
        wL = hshAppSettings("Main_WindowsLeft")
        If wT = "" Then
            Top = 0
        Else
            Top = Convert.ToInt16(wT)
        End If
        If wL = "" Then
            Left = 0
        Else
            Left = Convert.ToInt16(wL)
        End If
    End Sub

    ''' <summary>
    ''' If the file is absent, nothing happens. If deserialization fails, a message is shown and
    ''' hshAppSettings keeps its earlier contents; the Finally block closes the stream in both
    ''' cases.
    ''' </summary>
    Private Sub LoadConfig()
        If File.Exists(sConfigFile) Then
            Dim Stream As FileStream = New FileStream(sConfigFile, FileMode.Open)
            Dim Formatter As BinaryFormatter = New BinaryFormatter()
            Formatter.Binder = New ConfigBinder()
            Try
                hshAppSettings = CType(Formatter.Deserialize(Stream), Hashtable)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ERROR (LoadConfig)", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Stream.Close()
            End Try
        End If
    End Sub

    'only plain values and collections are accepted from the settings file
    Private Class ConfigBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Only types from an assembly whose name starts with "mscorlib," are looked up. Any other
        ''' type, or one that IsAllowed rejects, raises SerializationException, which reaches the
        ''' Catch in LoadConfig.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim t As Type = Nothing
            If assemblyName.StartsWith("mscorlib,") Then
                t = GetType(Object).Assembly.GetType(typeName)
            End If
            If t Is Nothing OrElse Not IsAllowed(t) Then
                Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file: " & typeName)
            End If
            Return t
        End Function

        ''' <summary>
        ''' An array is judged by its element type, recursively: String()() becomes String() and
        ''' then String, which is accepted. The namespace must equal "System.Collections" exactly,
        ''' so Hashtable and ArrayList pass but types from System.Collections.Generic do not.
        ''' </summary>
        Private Shared Function IsAllowed(ByVal t As Type) As Boolean
            If t.IsArray Then
                Return IsAllowed(t.GetElementType())
            End If
            Return t.IsPrimitive OrElse t Is GetType(Object) OrElse t Is GetType(String) OrElse t Is GetType(DateTime) OrElse t Is GetType(Decimal) OrElse t.Namespace = "System.Collections"
        End Function
    End Class

    ''' <summary>
    ''' The delimiter is treated as a regular-expression pattern, so ParseLine("a,b", ",") returns
    ''' {"a", "b"}, while a literal "|" or "." has to be escaped.
    ''' </summary>
    Private Function ParseLine(ByVal oneLine As String, _
                     ByVal sDelimiter As String) As String()
        Dim re As New System.Text.RegularExpressions.Regex(sDelimiter)
        Return re.Split(oneLine)
    End Function

    ''' <summary>
    ''' Both folders default to the program's own folder. sVersion holds "0.9" only while SaveConfig
    ''' runs and is then restored to its previous value.
    ''' </summary>
    Private Sub InitializeAllSettings()
        hshAppSettings("Main_WindowsTop") = 100
        hshAppSettings("Main_WindowsLeft") = 100
        hshAppSettings("Main_MailBoxesFolder") = sAppPath
        hshAppSettings("Main_OutputFolder") = sAppPath
        hshAppSettings("Main_GetSubFolderFlag") = False
        sCustomerName = "Pat Morgan"
        sLicenseNumber = "EF-XXXXX"
        hshAppSettings("FirstRun") = "No"
        Dim V As String
        V = sVersion
        sVersion = "0.9"
        SaveConfig()
        sVersion = V
    End Sub

    ''' <summary>
    ''' Saves the settings on close. The window position keys are updated only by the Button4 and
    ''' MenuItem2 handlers, not here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        SaveConfigFile()
    End Sub

    ''' <summary>
    ''' FileMode.Create creates the file or truncates an existing one. If the FileStream constructor
    ''' throws, Stream stays Nothing and the Finally block skips Close.
    ''' </summary>
    Private Sub SaveConfig()
        Dim Stream As FileStream
        Dim Formatter As BinaryFormatter = New BinaryFormatter()
        Try
            Stream = New FileStream(sConfigFile, FileMode.Create)
            Formatter.Serialize(Stream, hshAppSettings)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR (SaveConfig)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not Stream Is Nothing Then
                Stream.Close()
            End If
        End Try
        Stream = Nothing
        Formatter = Nothing
    End Sub

    ''' <summary>
    ''' Works the same way as SaveConfig; only the caption of the error box differs.
    ''' </summary>
    Private Sub SaveConfigFile()
        Dim Stream As FileStream
        Dim Formatter As BinaryFormatter = New BinaryFormatter()
        Try
            Stream = New FileStream(sConfigFile, FileMode.Create)
            Formatter.Serialize(Stream, hshAppSettings)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR (SaveConfigFile)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not Stream Is Nothing Then
                Stream.Close()
            End If
        End Try
        Stream = Nothing
        Formatter = Nothing
    End Sub

    Private Sub WriteEMail()
        Dim sFileName As String
        lNumEmailFiles = lNumEmailFiles + 1
        If sSubject = Nothing Then
            sFN = sD & "-" & sFrom & "-" & sTo & ".txt"
        Else
            sFN = sD & "-" & sFrom & "-" & sSubject & "-" & sTo & ".txt"
        End If
        ' Only the file-name part is stripped, because the folder part legitimately contains "\"
        ' and ":".
        sFileName = lblOutputFolder.Text & sStripInvalidChars(sFN)
        ' A name already written gets a number before ".txt".
        Dim iDup As Integer
        Do While hshFileNames.ContainsKey(sFileName)
            iDup = iDup + 1
            sFileName = lblOutputFolder.Text & sStripInvalidChars(sFN.Insert(sFN.Length - 4, "-" & iDup))
        Loop
        hshFileNames(sFileName) = True
        Dim objStreamWriter As StreamWriter
        objStreamWriter = File.CreateText(sFileName)
        objStreamWriter.WriteLine(sEMail)
        objStreamWriter.Close()
        ' Cleared so the next message starts with empty text and headers.
        sEMail = ""
        sSubject = ""
        sFrom = ""
        sTo = ""
    End Sub

    ''' <summary>
    ''' A message begins at the first line of the file or at any line starting with "From ???@???".
    ''' From:, Subject: and To: values are taken only while bB4T is True, which lasts until the
    ''' message's first To: line, so headers quoted further down do not replace them.
    ''' </summary>
    Private Sub ReadFile(ByVal sFileName As String, ByVal lMbx As Long)
        Dim lLn As Long
        Dim lLnFileStart As Long
        Dim iAt As Integer, iEnd As Integer
        Dim bB4T As Boolean, sSt As String

        ' For a missing file, OK skips that file and Cancel ends the program.
        If Not File.Exists(sFileName) Then
            Dim iAnswer As Integer
            iAnswer = MessageBox.Show("""" & sFileName & """" & " does not exist!", "ERROR", MessageBoxButtons.OKCancel)
            If iAnswer = DialogResult.Cancel Then
                End
                Exit Sub
            End If
        Else
            Dim fi As New FileInfo(sFileName)
            ' An empty file is skipped with a warning and produces no output file.
            If fi.Length = 0 Then
                MessageBox.Show("""" & sFileName & """" & "is empty!", "WARNING")
                Exit Sub
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim obj As StreamReader
            obj = File.OpenText(sFileName)
            bB4T = True 'Before Subject (Before To: line)
            sLine = obj.ReadLine
            lLn = lLn + 1
            ' The first line is assumed to have the same layout as a separator line, because
            ' sGetDate reads fixed character positions from it.
            sD = sGetDate(sLine)
            sEMail = sEMail & sLine & vbCrLf
            While Not sLine Is Nothing
                sLine = obj.ReadLine
                lLn = lLn + 1
                ' Len(Nothing) is 0, so the Nothing returned at end of file passes every length
                ' test without a Substring call.
                If Len(sLine) > 12 Then
                    sSt = sLine.Substring(0, 12)
                    If sSt = "From ???@???" Then
                        bB4T = True
                        ' The message collected so far is written first; then the separator's date
                        ' starts the next one.
                        WriteEMail()
                        lLnFileStart = lLnFileStart + 1
                        sD = sGetDate(sLine)
                    End If
                End If
                ' This append comes after WriteEMail has cleared sEMail, so the separator line
                ' becomes the first line of the new message.
                sEMail = sEMail & sLine & vbCrLf

                ' The address is taken from between the first "<" and the first ">", as in "From:
                ' Name <s@h>" giving "s@h". Without brackets, a line containing "@" gives the text
                ' after "From: ". If neither case applies, the loop skips empty lines and retries
                ' on the next non-empty one, and every line read is added to sEMail.
                If Len(sLine) > 4 Then
                    sSt = sLine.Substring(0, 5)
                    If sSt = "From:" Then
                        If bB4T Then
                            Do
                                sFrom = sLine
                                iAt = sFrom.IndexOf("<")
                                iEnd = sFrom.IndexOf(">")
                                sFrom = ""
                                If (iAt <> -1) And (iEnd <> -1) Then
                                    sFrom = sLine.Substring(iAt + 1, iEnd - iAt - 1)
                                Else
                                    If sLine.IndexOf("@") <> -1 Then
                                        sFrom = sLine.Substring(6)
                                    End If

                                End If
                                If sFrom = "" Then
                                    If Not sLine Is Nothing Then
                                        sLine = obj.ReadLine
                                        sEMail = sEMail & sLine & vbCrLf
                                        Do While sLine = "" And Not sLine Is Nothing
                                            sLine = obj.ReadLine
                                            sEMail = sEMail & sLine & vbCrLf
                                            lLn = lLn + 1
                                        Loop
                                    Else
                                        Exit Do
                                    End If
                                Else
                                    Exit Do
                                End If
                            Loop Until sFrom <> "" Or sLine Is Nothing ' in case of wrapped long address
                        End If
                    End If
                End If
                ' "Subject: Hi" gives "Hi", because the text starts at index 9, just after
                ' "Subject: ". A bare "Subject:" clears the subject even after the To: line.
                If Len(sLine) > 7 Then
                    If sLine.Substring(0, 8) = "Subject:" Then
                        If sLine = "Subject:" Then
                            sSubject = ""
                        Else
                            If bB4T Then
                                sSubject = sLine.Substring(9)
                            End If

                        End If
                    End If
                End If

                ' Without "<>", or when the bracketed text has no "@", the rest of the line after
                ' "To: " is used, so "To: r@h" gives "r@h". Only an empty remainder reads the next
                ' line. Clearing bB4T ends header capture until the next separator.
                If Len(sLine) > 2 Then
                    sSt = sLine.Substring(0, 3)
                    If sSt = "To:" Then

                        If bB4T Then
                            Do
                                sTo = sLine
                                iAt = sTo.IndexOf("<")
                                iEnd = sTo.IndexOf(">")
                                sTo = ""
                                If (iAt <> -1) And (iEnd <> -1) Then
                                    sTo = sLine.Substring(iAt + 1, iEnd - iAt - 1)
                                End If
                                If sTo.IndexOf("@") = -1 Then
                                    sTo = sLine.Substring(4)
                                End If

                                If sTo = "" Then
                                    If Not sLine Is Nothing Then
                                        sLine = obj.ReadLine
                                        sEMail = sEMail & sLine & vbCrLf
                                        lLn = lLn + 1
                                    Else
                                        Exit Do
                                    End If
                                Else
                                    Exit Do
                                End If
                            Loop Until sTo <> "" Or sLine Is Nothing ' in case of wrapped long address
                            bB4T = False
                        End If
                    End If
                End If
                ' DoEvents keeps the window responsive during long files, and it also lets menu
                ' and button handlers run in the middle of a read.
                Application.DoEvents()
            End While
            StatusBar1.Text = "Processing " & lMbx & " of " & sF.Count
            ' Writes the last message of the file, which no separator line closes; the Nothing
            ' that ended the loop was appended as an empty line.
            WriteEMail()
            obj.Close()
            StatusBar1.Text = Format(lNumEmailFiles, "#,###") & " e-mail files created"
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Joins 7 characters starting at index 17 with 4 characters starting at index 33, parses the
    ''' result with CDate under the current culture, and returns it as eight digits: year, month,
    ''' day. A Nothing argument shows an error; OK returns Nothing and Cancel ends the program.
    ''' </summary>
    Private Function sGetDate(ByVal sT As String) As String
        Dim iAnswer As Integer
        If sT = Nothing Then
            iAnswer = MessageBox.Show("Unexpected Error", "ERROR", MessageBoxButtons.OKCancel)
            If iAnswer = DialogResult.Cancel Then
                End
            End If
        Else
            Dim sDt As String
            Dim dt As DateTime
            sDt = sT.Substring(17, 7) & sT.Substring(33, 4)
            dt = CDate(sDt)
            sGetDate = String.Format("{0:yyyyMMdd}", dt)
        End If
    End Function

    ''' <summary>
    ''' Replaces each of the nine characters that Windows forbids in file names with "_", so "Re:
    ''' Hi" becomes "Re_ Hi".
    ''' </summary>
    Private Function sStripInvalidChars(ByVal sSt As String)
        sSt = sSt.Replace("\", "_")
        sSt = sSt.Replace("/", "_")
        sSt = sSt.Replace(":", "_")
        sSt = sSt.Replace("*", "_")
        sSt = sSt.Replace("?", "_")
        sSt = sSt.Replace("""", "_")
        sSt = sSt.Replace("<", "_")
        sSt = sSt.Replace(">", "_")
        sSt = sSt.Replace("|", "_")
        Return sSt
    End Function

    ''' <summary>
    ''' The logo and icon are loaded from the program's base folder. A missing file only shows a
    ''' warning, and the dialog still opens.
    ''' </summary>
    Private Sub About()
        Dim AboutDialog As FrmAbout = New FrmAbout
        Dim sLogoFile As String

        AboutDialog.TitleBarText = "About " + sProgramName
        AboutDialog.ApplicationInfo = sProgramName
        AboutDialog.VersionInfo = "Version " + sVersion

        AboutDialog.ProductDescription = "Export Eudora Mail Boxes To Text Files"

        AboutDialog.CopyrightInfo = "Copyright © 1995-2005 Larkspur Apps"


        If bRegistered Then
            AboutDialog.RegistrationID = sLicenseNumber & " (" & sCustomerName & ")"
        Else
            AboutDialog.RegistrationID = "Unregistered"
        End If

        sLogoFile = AppDomain.CurrentDomain.BaseDirectory + "EdToF-Logo.bmp"
        If File.Exists(sLogoFile) Then
            AboutDialog.ProductLogo = New System.Drawing.Bitmap(sLogoFile)
        Else
            MessageBox.Show("Missing """ + sLogoFile + """", "WARNING")
        End If

        Dim iconFileName As String
        iconFileName = AppDomain.CurrentDomain.BaseDirectory + "ETF.ico"
        If File.Exists(iconFileName) Then
            AboutDialog.ProductIcon = New System.Drawing.Icon(iconFileName)
        Else
            MessageBox.Show("Missing """ + iconFileName + """", "WARNING")
        End If

        AboutDialog.ShowDialog(Me)
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        About()
    End Sub

    Private Sub ProcessMailBoxes()
        ' The file counter and the names written restart on every export run.
        lNumEmailFiles = 0
        hshFileNames.Clear()
        ' An empty list shows a warning before anything is reset on disk or written.
        If sF.Count = 0 Then
            MessageBox.Show("No mailbox to process.", "WARNING")
            Exit Sub
        End If
        ' The zero-based index i is passed as lMbx, which ReadFile only uses for its status text.
        For i As Long = 0 To sF.Count - 1
            ReadFile(sF(i), i)
        Next
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ProcessMailBoxes()
    End Sub

    ''' <summary>
    ''' End stops the program without the normal close sequence, so the position and settings are
    ''' saved here explicitly.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        hshAppSettings("Main_WindowsLeft") = Me.Left
        hshAppSettings("Main_WindowsTop") = Me.Top
        SaveConfigFile()
        End
    End Sub

    ''' <summary>
    ''' A trailing "\" is added because WriteEMail appends file names directly to the folder text.
    ''' The new folder reaches the config file only when the settings are next saved.
    ''' </summary>
    Private Sub btnOPF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOPF.Click

        Dim result As Windows.Forms.DialogResult
        FolderBrowserDialog1.SelectedPath = hshAppSettings.Item("Main_OutputFolder")
        result = FolderBrowserDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            Dim s As String
            s = FolderBrowserDialog1.SelectedPath
            If Not s.EndsWith("\") Then
                s = s & "\"
            End If
            lblOutputFolder.Text = s
            hshAppSettings("Main_OutputFolder") = lblOutputFolder.Text
        End If
    End Sub

    ''' <summary>
    ''' After a new folder is chosen, the mailbox list is rebuilt right away, so lblNumMB matches
    ''' what Export will process.
    ''' </summary>
    Private Sub btnMBFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMBFolder.Click
        Dim result As Windows.Forms.DialogResult
        FolderBrowserDialog1.SelectedPath = hshAppSettings.Item("Main_MailBoxesFolder")
        result = FolderBrowserDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            Dim s As String
            s = FolderBrowserDialog1.SelectedPath
            If Not s.EndsWith("\") Then
                s = s & "\"
            End If
            lblMailBoxesFolder.Text = s
            hshAppSettings("Main_MailBoxesFolder") = lblMailBoxesFolder.Text
            sF.Clear()
            GetAllFilesInSubFolders(lblMailBoxesFolder.Text, "mbx", True)
            lblNumMB.Text = sF.Count
        End If
    End Sub

    ''' <summary>
    ''' Only the top call passes bFF = True, so the root's files are added once. Each subfolder's
    ''' files are added by its parent's loop, and the recursive call passes False so they are not
    ''' added again. For a root R holding A, which holds B, R, A and B are each added exactly once.
    ''' With the box unchecked, only the root is scanned.
    ''' </summary>
    Private Sub GetAllFilesInSubFolders(ByVal sourceDir As String, _
       ByVal sSpec As String, ByVal bFF As Boolean)
        Dim i As Long
        'Add trailing separators to the supplied paths if they don't exist.
        If (Not sourceDir.EndsWith(Path.DirectorySeparatorChar.ToString)) Then
            sourceDir = sourceDir & Path.DirectorySeparatorChar
        End If
        If Not Directory.Exists(sourceDir) Then
            MessageBox.Show("""" & sourceDir & """" & " does not exist!", "ERROR")
            Exit Sub
        End If
        'if include sub folders is checked
        Dim sSubFolders() As String
        Dim sFiles() As String
        sSubFolders = Directory.GetDirectories(sourceDir)
        sFiles = Directory.GetFiles(sourceDir)
        Dim lDirCount As Long
        If CheckBox1.CheckState = CheckState.Checked Then
            If bFF Then
                AddFiles(sSpec, sFiles, lDirCount)
            End If
            For i = 0 To sSubFolders.GetUpperBound(0)
                Try
                    'Get all files of the above specified file types, of the current subdirectory, 
                    sFiles = Directory.GetFiles(sSubFolders(i))
                    AddFiles(sSpec, sFiles, lDirCount)
                    GetAllFilesInSubFolders(sSubFolders(i), sSpec, False)  'recursively repeat the same for each subdirectory under original Dir.
                Catch ex As Exception 'trap folders that are not accessible, ie, user lacks permissions to access folder
                    ' A folder whose error message ends in "is denied." is skipped silently. Any
                    ' other error is shown, and the loop then moves on to the next subfolder.
                    If Not ex.Message.ToLower.EndsWith("is denied.") Then
                        MessageBox.Show(ex.Message, "ERROR (GetAllFilesInSubFolders)", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End Try  'simply bypass that folder w/o giving error msg, then go on to the next one down the line
            Next
        Else 'if not, just add files in root folder that matches the file types
            AddFiles(sSpec, sFiles, lDirCount)
        End If
    End Sub

    ''' <summary>
    ''' A file matches when its last Len(sSpec) characters equal sSpec, ignoring case: "In.MBX"
    ''' matches "mbx", and so does a name ending in "mbx" without a dot. "*" accepts every file.
    ''' lNumFiles is ByVal and reused as the loop counter, so the caller's value does not change.
    ''' </summary>
    Private Sub AddFiles(ByVal sSpec As String, ByVal sFiles() As String, ByVal lNumFiles As Long)
        'retrieve files of the specific extensions and add to the mailbox list.
        For lNumFiles = 0 To sFiles.GetUpperBound(0)
            If sSpec = "*" Then
                sF.Add(sFiles(lNumFiles))
            Else
                If Strings.Right(sFiles(lNumFiles), Len(sSpec)).ToUpper = sSpec.ToUpper Then
                    sF.Add(sFiles(lNumFiles))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' WaitForExit blocks the form until the help viewer closes.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim startInfo As ProcessStartInfo
        Dim proc As Process
        proc = New Process
        startInfo = proc.StartInfo
        With startInfo
            .UseShellExecute = True
            .FileName = "winhlp32.exe"
            .Arguments = sAppPath & "EUDORATOFILES.HLP"
        End With
        If proc.Start Then
            proc.WaitForExit()
        End If
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        ' Opens the product page through the shell's default handler for web addresses.
        Process.Start("www.larkspurapps.example/eudoratofiles.html")
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        EnterRegistrationID()
    End Sub

    ''' <summary>
    ''' The thank-you message appears only if, after the modal dialog closes, bCancelflag is False
    ''' and sRegistrationID is not empty.
    ''' </summary>
    Private Sub EnterRegistrationID()
        Dim rForm As New Register()
        rForm.ShowDialog()
        If Not bCancelflag Then
            If sRegistrationID <> "" Then
                MsgBox("Thank you for registering " & sProgramName, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Registration Complete")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same as Button4_Click: stores the window position, saves the settings and ends the
    ''' program.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        hshAppSettings("Main_WindowsLeft") = Me.Left
        hshAppSettings("Main_WindowsTop") = Me.Top
        SaveConfigFile()
        End
    End Sub

    ''' <summary>
    ''' The setting is always recorded. The rescan is skipped during Form1_Load, which scans once
    ''' after all of its settings have been applied.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        hshAppSettings("Main_GetSubFolderFlag") = CheckBox1.Checked
        If Not bLoading Then
            sF.Clear()
            GetAllFilesInSubFolders(lblMailBoxesFolder.Text, "mbx", True)
            lblNumMB.Text = sF.Count
        End If
    End Sub

    Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles StatusBar1.PanelClick

    End Sub
End Class
