Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text.RegularExpressions

''' <summary>
''' Runs the built program as a user would: under Mono with MONO_IOMAP=all, with a home of its own
''' on the test display and stubs/ on PATH. Its windows and controls are found by their text and
''' clicked with xdotool.
''' </summary>
Public Class App
    Implements IDisposable

    Public Shared ReadOnly AppFolder As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"
    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly ConfigFile As String = Path.Combine(Home, ".config", "EudoraToFiles.cfg")
    Public ReadOnly RegFile As String = Path.Combine(Home, ".config", "EudoraToFiles.sys")
    Public Proc As Process

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Home, ".config"))
    End Sub

    ''' <summary>The installed state that an installer leaves: empty settings and a registration file.</summary>
    Public Sub Install()
        WriteSettings(New Hashtable)
        File.WriteAllText(RegFile, "")
    End Sub

    ''' <summary>Installs, lets the program's own first run write the rest, and exits it.</summary>
    Public Sub FirstRun()
        Install()
        Start()
        Click("Exit")
        WaitExit()
    End Sub

    Public Sub WriteSettings(ByVal hshSettings As Hashtable)
        Using Stream As New FileStream(ConfigFile, FileMode.Create)
            Call New BinaryFormatter().Serialize(Stream, hshSettings)
        End Using
    End Sub

    Public Function ReadSettings() As Hashtable
        Using Stream As New FileStream(ConfigFile, FileMode.Open)
            Return CType(New BinaryFormatter().Deserialize(Stream), Hashtable)
        End Using
    End Function

    ''' <summary>Writes the registration file with the program's own Encrypt.</summary>
    Public Sub WriteRegLine(ByVal dtFirstRun As Date, ByVal sCustomerName As String, ByVal sMachineID As String)
        File.WriteAllText(RegFile, modGeneral.Encrypt(dtFirstRun & "`Eudora To Files`1.2`" & sCustomerName & "`EF-00000`" & sMachineID) & vbCrLf)
    End Sub

    Public Sub Start(Optional ByVal sArgs As String = "")
        Dim startInfo As New ProcessStartInfo("mono", """" & AppFolder & "EudoratToFiles.exe"" " & sArgs)
        startInfo.UseShellExecute = False
        startInfo.EnvironmentVariables("HOME") = Home
        startInfo.EnvironmentVariables.Remove("XDG_CONFIG_HOME")
        startInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        startInfo.EnvironmentVariables("PATH") = Path.GetFullPath(AppFolder & "../../../../stubs") & ":" & Environment.GetEnvironmentVariable("PATH")
        Proc = Process.Start(startInfo)
    End Sub

    Public Sub WaitExit()
        Assert.True(Proc.WaitForExit(30000), "the program did not end")
    End Sub

    ''' <summary>The ids of the visible windows and controls whose text is sText: the program's, or any program's.</summary>
    Public Function Find(ByVal sText As String, Optional ByVal bAnyProgram As Boolean = False) As String()
        Return Xdotool("search --onlyvisible " & If(bAnyProgram, "", "--pid " & Proc.Id) & " --name ""^" & Regex.Replace(sText, "[][.()*+?{}|^$\\]", "\$0") & "$""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Public Function WaitFor(ByVal sText As String, Optional ByVal bAnyProgram As Boolean = False) As String
        For i As Integer = 1 To 150
            Dim ids() As String = Find(sText, bAnyProgram)
            If ids.Length > 0 Then Return ids(0)
            Assert.False(Proc.HasExited, "the program ended before showing """ & sText & """")
            Threading.Thread.Sleep(200)
        Next
        Throw New TimeoutException("""" & sText & """ was not shown")
    End Function

    Public Sub Click(ByVal sText As String, Optional ByVal x As Integer = 5, Optional ByVal y As Integer = 5)
        Xdotool("mousemove --window " & WaitFor(sText) & " " & x & " " & y & " click 1")
    End Sub

    ''' <summary>Chooses an item of the Help menu, at the places where Mono draws them.</summary>
    Public Sub Help(ByVal sItem As String)
        Click("Eudora To Files 1.2", 46, 12)
        Dim iY As Integer
        Select Case sItem
            Case "Contents" : iY = 12
            Case "Register" : iY = 56
            Case "About" : iY = 80
        End Select
        Click("Menu PopUp", 30, iY)
    End Sub

    Public Shared Function Xdotool(ByVal sArgs As String) As String
        Dim startInfo As New ProcessStartInfo("xdotool", sArgs)
        startInfo.UseShellExecute = False
        startInfo.RedirectStandardOutput = True
        Using proc As Process = Process.Start(startInfo)
            Dim sOut As String = proc.StandardOutput.ReadToEnd()
            proc.WaitForExit()
            Return sOut
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Proc IsNot Nothing AndAlso Not Proc.HasExited Then Proc.Kill()
        Directory.Delete(Home, True)
    End Sub
End Class
