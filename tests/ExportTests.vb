''' <summary>
''' Checks the export end to end in a scratch home. After FirstRun writes the settings, SetFolders
''' points them at the mailboxes from MakeMailboxes. The program is then either given an output
''' folder on its command line or driven by clicking controls found by their text. MakeMailboxes and
''' AssertExported are a pair: the five messages one writes are the five files the other expects.
''' SetFolders must run after FirstRun, which creates the settings file, and before Start, which
''' reads it.
''' </summary>
Public Class ExportTests

    ''' <summary>
    ''' Two mailboxes in Eudora's order: two messages alike but for the time and a message with a
    ''' bare "Subject:" line, then one whose From: address wraps onto the next line and one whose
    ''' From: line has no address and only blank lines after it.
    ''' </summary>
    Private Shared Function MakeMailboxes(ByVal app As App) As String
        Dim sFolder As String = Path.Combine(app.Home, "Mail") & "/"
        Directory.CreateDirectory(sFolder)
        ' Each message starts at a "From ???@???" line whose date gives the yyyyMMdd prefix, so
        ' Mar 02 2005 gives 20050302. The two lunch messages write To: differently yet share one
        ' name, so the second one gets -1.
        File.WriteAllText(sFolder & "In.mbx",
            "From ???@??? Wed Mar 02 10:11:12 2005" & vbCrLf & "From: Alice Smith <alice@example.com>" & vbCrLf &
            "Subject: Lunch plans" & vbCrLf & "To: Bob Jones <bob@example.com>" & vbCrLf & vbCrLf & "Noon at the usual place?" & vbCrLf &
            "From ???@??? Wed Mar 02 12:00:00 2005" & vbCrLf & "From: Alice Smith <alice@example.com>" & vbCrLf &
            "Subject: Lunch plans" & vbCrLf & "To: bob@example.com" & vbCrLf & vbCrLf & "Dessert too?" & vbCrLf &
            "From ???@??? Thu Mar 03 08:00:00 2005" & vbCrLf & "From: carol@example.com" & vbCrLf &
            "Subject:" & vbCrLf & "To: bob@example.com" & vbCrLf & vbCrLf & "No subject here." & vbCrLf)
        ' The From: address wrapped onto the next line must still be found. The last message, with
        ' no address, Subject: or To:, is expected as 20050402--.txt.
        File.WriteAllText(sFolder & "Out.mbx",
            "From ???@??? Fri Apr 01 09:30:00 2005" & vbCrLf & "From: A very long display name that wraps" & vbCrLf &
            "  <dave@example.com>" & vbCrLf & "Subject: Report" & vbCrLf & "To: erin@example.com" & vbCrLf & vbCrLf & "See attached." & vbCrLf &
            "From ???@??? Sat Apr 02 07:00:00 2005" & vbCrLf & "From: Mail Delivery System" & vbCrLf & vbCrLf & vbCrLf)
        Return sFolder
    End Function

    Private Shared Sub SetFolders(ByVal app As App, ByVal sMailBoxesFolder As String, ByVal sOutputFolder As String)
        ' Only the two folder keys change; the rest of the first-run table is written back as it
        ' was read.
        Dim hshSettings As Hashtable = app.ReadSettings()
        hshSettings("Main_MailBoxesFolder") = sMailBoxesFolder
        hshSettings("Main_OutputFolder") = sOutputFolder
        app.WriteSettings(hshSettings)
    End Sub

    ''' <summary>One file a message, named yyyyMMdd-from-subject-to.txt, holding that message.</summary>
    Private Shared Sub AssertExported(ByVal sOutputFolder As String)
        Assert.Equal({"20050302-alice@example.com-Lunch plans-bob@example.com.txt",
                      "20050302-alice@example.com-Lunch plans-bob@example.com-1.txt",
                      "20050303-carol@example.com-bob@example.com.txt",
                      "20050401-dave@example.com-Report-erin@example.com.txt",
                      "20050402--.txt"},
                     Directory.GetFiles(sOutputFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        ' The carol file must start at its own separator and hold none of the lunch messages
        ' before it, which shows the mailbox is split at each separator.
        Dim sText As String = File.ReadAllText(sOutputFolder & "20050303-carol@example.com-bob@example.com.txt")
        Assert.StartsWith("From ???@??? Thu Mar 03 08:00:00 2005", sText)
        Assert.Contains("No subject here.", sText)
        Assert.DoesNotContain("Lunch", sText)
        Assert.Contains("Noon", File.ReadAllText(sOutputFolder & "20050302-alice@example.com-Lunch plans-bob@example.com.txt"))
        Assert.Contains("Dessert", File.ReadAllText(sOutputFolder & "20050302-alice@example.com-Lunch plans-bob@example.com-1.txt"))
        Assert.Contains("<dave@example.com>", File.ReadAllText(sOutputFolder & "20050401-dave@example.com-Report-erin@example.com.txt"))
    End Sub

    <Fact>
    Public Sub TheCommandLineExportsEachMessageAndEnds()
        Using app As New App
            app.FirstRun()
            ' The saved output folder is the program folder, so files appearing in Out show that
            ' the command-line argument is used instead. With the argument, the program exports
            ' and exits without any click.
            Dim sOutputFolder As String = Directory.CreateDirectory(Path.Combine(app.Home, "Out")).FullName
            SetFolders(app, MakeMailboxes(app), App.AppFolder)
            app.Start("""" & sOutputFolder & """")
            app.WaitExit()
            AssertExported(sOutputFolder & "/")
        End Using
    End Sub

    <Fact>
    Public Sub BeginExportWarnsOfAnEmptyMailboxAndExportsTheOthers()
        Using app As New App
            app.FirstRun()
            Dim sMailBoxesFolder As String = MakeMailboxes(app)
            File.WriteAllText(sMailBoxesFolder & "Empty.mbx", "")
            Dim sOutputFolder As String = Directory.CreateDirectory(Path.Combine(app.Home, "Out")).FullName & "/"
            SetFolders(app, sMailBoxesFolder, sOutputFolder)
            app.Start()
            ' A count of 3, which includes Empty.mbx, shows the folder has been read. The empty
            ' mailbox brings up the warning, yet all five files still appear.
            app.WaitFor("3")
            app.Click("Begin Export")
            app.WaitFor("WARNING")
            app.Click("OK")
            app.WaitFor("5 e-mail files created")
            AssertExported(sOutputFolder)
        End Using
    End Sub

    <Fact>
    Public Sub BeginExportWithNoMailboxWarns()
        Using app As New App
            ' The first-run mailbox folder is the program folder, which holds no mailbox, so Begin
            ' Export only warns.
            app.FirstRun()
            app.Start()
            app.Click("Begin Export")
            app.WaitFor("WARNING")
        End Using
    End Sub

    <Fact>
    Public Sub IncludeSubFoldersCountsTheMailboxesOfNestedFolders()
        Using app As New App
            app.FirstRun()
            Dim sFolder As String = Path.Combine(app.Home, "Mail") & "/"
            ' Without sub folders only In.mbx counts. With them, Old/Trash.mbx and
            ' Old/2004/Sent.MBX raise the count to 3, so nested folders and an upper-case
            ' extension count while Notes.txt does not.
            Directory.CreateDirectory(sFolder & "Old/2004")
            File.WriteAllText(sFolder & "In.mbx", "")
            File.WriteAllText(sFolder & "Notes.txt", "")
            File.WriteAllText(sFolder & "Old/Trash.mbx", "")
            File.WriteAllText(sFolder & "Old/2004/Sent.MBX", "")
            SetFolders(app, sFolder, App.AppFolder)
            app.Start()
            app.WaitFor("1")
            app.Click("Include Sub Folders")
            app.WaitFor("3")
            app.Click("Include Sub Folders")
            app.WaitFor("1")
        End Using
    End Sub

    <Fact>
    Public Sub ExitSavesThePositionAndFoldersAndTheNextStartReadsThemBack()
        Using app As New App
            app.FirstRun()
            Dim sFolder As String = Path.Combine(app.Home, "Mail") & "/"
            Directory.CreateDirectory(sFolder & "Old")
            File.WriteAllText(sFolder & "Old/Trash.mbx", "")
            SetFolders(app, sFolder, App.AppFolder)
            app.Start()
            ' The left and top saved on exit must match the position that xdotool reports for this
            ' window.
            Dim sPosition As String = App.Xdotool("getwindowgeometry " & app.WaitFor("Eudora To Files 1.2"))
            ' The only mailbox lies in Old, so the count reaches 1 only once Include Sub Folders
            ' is on.
            app.Click("Include Sub Folders")
            app.WaitFor("1")
            app.Click("Exit")
            app.WaitExit()
            Dim hshSettings As Hashtable = app.ReadSettings()
            Assert.Contains("Position: " & hshSettings("Main_WindowsLeft") & "," & hshSettings("Main_WindowsTop") & " ", sPosition)
            Assert.Equal(sFolder, hshSettings("Main_MailBoxesFolder"))
            Assert.Equal(True, hshSettings("Main_GetSubFolderFlag"))

            ' Without any click, the second start must show the saved folder and count 1 from the
            ' saved flag.
            app.Start()
            app.WaitFor(sFolder)
            app.WaitFor("1")
        End Using
    End Sub
End Class
