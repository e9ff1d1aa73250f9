''' <summary>
''' Checks the start-up checks on the installed files and the registration line. Without Install's
''' files the program stops with error 1. After Install, the first run fills in default settings and
''' a registration that the next start accepts without any message box. A line for another machine
''' ID gives error 2, and one dated 31 days back is an expired evaluation. In the failing cases the
''' program must end once the boxes are dismissed.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub WithoutTheInstalledFilesItStopsWithError1()
        Using app As New App
            app.Start()
            app.WaitFor("UNAUTHORIZED USAGE! (ERROR #1)")
            app.Click("OK")
            app.WaitExit()
        End Using
    End Sub

    <Fact>
    Public Sub FirstRunWritesDefaultsAndARegistrationThatTheNextStartAccepts()
        Using app As New App
            app.Install()
            app.Start()
            app.WaitFor("Eudora To Files 1.2")
            Dim hshSettings As Hashtable = app.ReadSettings()
            Assert.Equal("No", hshSettings("FirstRun"))
            Assert.Equal(App.AppFolder, hshSettings("Main_MailBoxesFolder"))
            Assert.Equal(App.AppFolder, hshSettings("Main_OutputFolder"))
            Assert.Equal(100, hshSettings("Main_WindowsTop"))
            Assert.Equal(100, hshSettings("Main_WindowsLeft"))
            ' Install left the registration file empty, so a non-zero length shows the first run
            ' wrote it.
            Assert.NotEqual(0L, New FileInfo(app.RegFile).Length)
            app.Click("Exit")
            app.WaitExit()

            ' No message box stops the second start: the window shows both folders and the count.
            app.Start()
            app.WaitFor("Eudora To Files 1.2")
            ' Both the mailbox and output folder controls show the program folder, and the count
            ' of mailboxes found there is 0.
            Assert.Equal(2, app.Find(App.AppFolder).Length)
            app.WaitFor("0")
        End Using
    End Sub

    <Fact>
    Public Sub ARegistrationOfAnotherMachineGivesError2()
        Using app As New App
            app.FirstRun()
            app.WriteRegLine(Today, "Jalrano Talmefen", "another machine")
            app.Start()
            app.WaitFor("UNAUTHORIZED USAGE! (ERROR #2)")
            app.Click("OK")
            app.Click("&Cancel")
            app.WaitExit()
        End Using
    End Sub

    <Fact>
    Public Sub AnEvaluationOlderThan30DaysHasExpired()
        Using app As New App
            app.FirstRun()
            app.WriteRegLine(Today.AddDays(-31), "Jalrano Talmefen", modGeneral.sGetMachineID())
            app.Start()
            app.WaitFor("EXPIRED EVALUATION VERSION!")
            app.Click("OK")
            app.WaitExit()
        End Using
    End Sub
End Class
