''' <summary>
''' Drives the Help menu after a first run. About must show the version, the description and the
''' registration without a warning. Contents must open the help file in a viewer that the program
''' waits for.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub AboutShowsTheVersionDescriptionAndRegistration()
        Using app As New App
            app.FirstRun()
            app.Start()
            app.Help("About")
            app.WaitFor("About Eudora To Files")
            app.WaitFor("Version 1.2")
            app.WaitFor("Export Eudora Mail Boxes To Text Files")
            app.WaitFor("EF-XXXXX (Pat Morgan)")
            Assert.Empty(app.Find("WARNING"))
        End Using
    End Sub

    <Fact>
    Public Sub ContentsShowsTheHelpFileAndTheWindowWaitsForTheViewer()
        Using app As New App
            app.FirstRun()
            app.Start()
            app.Help("Contents")
            app.WaitFor(App.AppFolder & "EUDORATOFILES.HLP", True)
            app.Click("Exit")
            ' Exit is clicked, but the program must still be running two seconds later; killing
            ' the viewer then lets it end.
            Assert.False(app.Proc.WaitForExit(2000), "the window did not wait for the help viewer")
            Process.Start("pkill", "-f EUDORATOFILES.HLP").WaitForExit()
            app.WaitExit()
        End Using
    End Sub
End Class
