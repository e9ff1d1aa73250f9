''' <summary>
''' Tests the Register dialog of an evaluation copy. OpenRegister writes a registration line dated
''' today with this machine's ID. It then dismisses the "Eudora To Files" message box that the start
''' shows and opens Help &gt; Register, which must report 30 days left. The refused-ID test
''' afterwards checks that About still says Unregistered and the registration file is unchanged.
''' </summary>
Public Class RegisterTests

    ''' <summary>Starts an evaluation copy on its first day and opens Help > Register.</summary>
    Private Shared Sub OpenRegister(ByVal app As App)
        app.FirstRun()
        app.WriteRegLine(Today, "Jalrano Talmefen", modGeneral.sGetMachineID())
        app.Start()
        app.WaitFor("Eudora To Files")
        app.Click("OK")
        app.Help("Register")
        app.WaitFor("Evaluation days remain: 30")
    End Sub

    <Fact>
    Public Sub AnEmptyIdOrOneThatIsNoRegistrationIdIsRefusedAndNothingIsSaved()
        Using app As New App
            OpenRegister(app)
            Dim sRegLine As String = File.ReadAllText(app.RegFile)
            ' Empty: "Missing Registration ID".
            app.Click("Register")
            app.WaitFor("ERROR")
            app.Click("OK")
            ' Not a registration ID: Decrypt's error, then "Invalid registration ID".
            app.Help("Register")
            ' Clicking at 100,250 inside the dialog focuses the ID field before xdotool types into
            ' it.
            app.Click("Evaluation days remain: 30", 100, 250)
            App.Xdotool("type not-an-id")
            app.Click("Register")
            app.WaitFor("ERROR")
            app.Click("OK")
            app.WaitFor("WARNING")
            app.Click("OK")
            app.Help("About")
            app.WaitFor("Unregistered")
            Assert.Equal(sRegLine, File.ReadAllText(app.RegFile))
        End Using
    End Sub

    <Fact>
    Public Sub HowToRegisterShowsTheInstructionsAndCancelCloses()
        Using app As New App
            OpenRegister(app)
            app.Click("&How To Register")
            app.WaitFor("How To Register Eudora To Files")
            app.Click("OK")
            ' Cancel must close the dialog, or the About box opened next would not appear.
            app.Click("&Cancel")
            app.Help("About")
            app.WaitFor("About Eudora To Files")
        End Using
    End Sub
End Class
