Imports System.Management.ManagementClass
Imports System.Management.ManagementObjectCollection
Imports System.Management
Imports System.Text.RegularExpressions


''' <summary>
''' Keeps shared program and registration state in public module fields and checks a per-machine
''' registration record at startup. SaveRegInfo joins today's date, program name, version, customer,
''' license number and a processor-derived machine ID with backquotes. It then encrypts that line
''' with DES and writes it to sRegFile. GetRegInfo reads the first line back, decrypts and splits
''' it, and ends the program on a machine mismatch. Otherwise it either marks the program registered
''' or counts down a 30-day evaluation from the stored date.
''' </summary>
Module modGeneral

    Public sProgramName As String
    Public sProgName As String
    Public sVersion As String
    Public sProductURL As String
    Public sConfigFile As String
    Public sWallPapers As String
    Public sCategories As String
    Public sDataFile As String
    Public sRegFile As String

    Public hshAppSettings As New Hashtable
    ''' <summary>
    ''' Declared without a type, so this holds the startup folder as an Object.
    ''' </summary>
    Public sAppPath = Application.StartupPath

    Public sCustomerName As String
    Public sLicenseNumber As String
    Public sInitialRegLine As String
    Public sMachineID As String
    Public sEvaluationID As String
    Public sRegistrationID As String
    Public bRegistered As Boolean
    ''' <summary>
    ''' EnterRegistrationID reads this together with sRegistrationID after the Register dialog
    ''' closes, to decide whether to show the thank-you message.
    ''' </summary>
    Public bCancelflag As Boolean
    Public dtFirstRunDate As Date
    Public nDaysRemain As Int32

    ' Placeholder values; supply the real key material.
    Private KEY_64() As Byte = {1, 2, 3, 4, 5, 6, 7, 8}
    Private IV_64() As Byte = {8, 7, 6, 5, 4, 3, 2, 1}
    Private KEY_192() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}
    Private IV_192() As Byte = {24, 23, 22, 21, 20, 19, 18, 17, 16, 15, 14, 13, 12, 11, 10, 9, 8, 7, 6, 5, 4, 3, 2, 1}
    Public Function Encrypt(ByVal value As String) As String
        ' Empty input leaves without a Return, so the result is Nothing.
        If value = "" Then Exit Function
        ' DES Algorithm, 64bit version
        Dim cryptoProvider As New System.Security.Cryptography.DESCryptoServiceProvider()
        Dim ms As New System.IO.MemoryStream()
        Try
            Dim cs As New System.Security.Cryptography.CryptoStream(ms, cryptoProvider.CreateEncryptor(KEY_64, IV_64), System.Security.Cryptography.CryptoStreamMode.Write)
            Dim sw As New System.IO.StreamWriter(cs)
            sw.Write(value)
            sw.Flush()
            ' FlushFinalBlock writes the padded last block; without it the stream would miss that
            ' block and Decrypt could not read the result.
            cs.FlushFinalBlock()
            ms.Flush()
            ' Convert to a string and return
            Return Convert.ToBase64String(ms.GetBuffer(), 0, ms.Length)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' For each processor WMI returns, appends system name, trimmed name, device ID, processor ID,
    ''' max clock speed, manufacturer and caption, separated by "|". With two processors, the two
    ''' groups are joined with no separator between them.
    ''' </summary>
    Public Function sGetMachineID() As String

        Dim moReturn As Management.ManagementObjectCollection
        Dim mo As Management.ManagementObject
        Dim moSearch As New Management.ManagementObjectSearcher("Select * from Win32_Processor")
        Dim sID As String
        moReturn = moSearch.Get
        'Loop through returned collection Win32_Processor property collection
        For Each mo In moReturn
            sID += mo("SystemName")
            sID += "|" & mo("Name").ToString.Trim
            sID += "|" & mo("DeviceID")
            sID += "|" & mo("ProcessorID")
            sID += "|" & mo("MaxClockSpeed").ToString
            sID += "|" & mo("Manufacturer")
            sID += "|" & mo("Caption")
        Next
        Return sID

    End Function

    Public Function Decrypt(ByVal value As String) As String
        ' Decrypt reverses Encrypt with the same key and IV, going from Base64 to bytes to a DES
        ' read stream. Empty input returns Nothing.
        If value = "" Then Exit Function
        Dim cryptoProvider As New System.Security.Cryptography.DESCryptoServiceProvider()
        Dim toDecrypt() As Byte

        Try
            toDecrypt = Convert.FromBase64String(value)
            Dim ms As New System.IO.MemoryStream(toDecrypt)
            Dim cs As New System.Security.Cryptography.CryptoStream(ms, cryptoProvider.CreateDecryptor(KEY_64, IV_64), System.Security.Cryptography.CryptoStreamMode.Read)
            Dim sr As New System.IO.StreamReader(cs)
            Return sr.ReadToEnd
        Catch ex As Exception
            ' Base64 length errors return Nothing with no message, while any other error is shown.
            If Not (ex.Message = "Invalid length for a Base-64 string." Or ex.Message = "Invalid length for a Base-64 char array.") Then
                MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK)
            End If
        End Try
    End Function

    Public Function ParseLine(ByVal oneLine As String, ByVal sDelimiter As String) As String()
        ' The delimiter is treated as a regex pattern; a backquote is literal, so "a`b`c" gives
        ' three parts.
        Dim r As New Regex(sDelimiter)
        Return r.Split(oneLine)
    End Function

    Public Sub SaveRegInfo()

        Dim sTextLine As String

        ' Field order must match the indexes GetRegInfo reads: 0 date, 1 program, 2 version, 3
        ' customer, 4 license, 5 machine ID. The machine ID uses "|" rather than backquotes, so it
        ' stays one field.
        sTextLine = Date.Today & "`" & sProgramName & "`" & sVersion & "`" & sCustomerName & "`" & sLicenseNumber & "`" & sGetMachineID()
        Dim outFile As IO.StreamWriter
        ' CreateText overwrites any existing file, so only the latest record is kept.
        outFile = IO.File.CreateText(sRegFile)
        outFile.WriteLine(Encrypt(sTextLine))
        outFile.Close()
        outFile = Nothing
    End Sub

    Public Sub EnterRegistrationID()
        Dim frmRegister As New Register
        frmRegister.ShowDialog()
        If bCancelflag = False And sRegistrationID <> "" Then
            MsgBox("Thank you for registering " & sProgramName, MsgBoxStyle.Information, "Registration Complete")
        End If
    End Sub

    Public Sub GetRegInfo()

        Dim inFile As IO.StreamReader
        Dim sRegLine As String
        Dim sSavedProgName As String
        Dim sSavedVer As String
        Dim usRegInfo() As String
        Dim sThisMachineID As String

        If IO.File.Exists(sRegFile) Then

            inFile = IO.File.OpenText(sRegFile)
            sInitialRegLine = inFile.ReadLine
            sRegLine = Decrypt(sInitialRegLine)
            usRegInfo = ParseLine(sRegLine, "`")
            inFile.Close()
            inFile = Nothing

            ' The stored date text is converted implicitly back to a Date.
            dtFirstRunDate = usRegInfo(0)
            sSavedProgName = usRegInfo(1)
            sSavedVer = usRegInfo(2)
            sCustomerName = usRegInfo(3)
            sLicenseNumber = usRegInfo(4)
            sMachineID = usRegInfo(5)
            'If isregistered or it has been less than 30 days

            sThisMachineID = sGetMachineID()
            ' Any difference from the saved processor string fails the check, for example a
            ' changed clock speed. After the register dialog closes, End stops the program
            ' whatever the user entered.
            If sThisMachineID <> sMachineID Then
                MessageBox.Show("Registration info check failed!", "UNAUTHORIZED USAGE! (ERROR #2)", MessageBoxButtons.OK, MessageBoxIcon.Error)
                EnterRegistrationID()
                End
            End If

            ' Registration needs the saved customer to differ from one fixed name and the saved
            ' program name and version to equal the current ones; a new version therefore falls
            ' back to the evaluation countdown.
            If sCustomerName <> "Jalrano Talmefen" And sProgramName = sSavedProgName And sVersion = sSavedVer Then
                bRegistered = True
            Else
                ' A stored date 10 days ago gives 20 days remaining. Day 30 gives 0, which still
                ' runs, and day 31 gives -1, which ends the program.
                nDaysRemain = 30 - DateDiff(DateInterval.Day, dtFirstRunDate, Date.Today)
                If nDaysRemain < 0 Then
                    MessageBox.Show("Evaluation period has expired.  Please register " & sProgramName & ".", "EXPIRED EVALUATION VERSION!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End
                Else
                    MessageBox.Show(nDaysRemain.ToString & " days remained.", sProgramName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Else
            ' A missing record file ends the program, so SaveRegInfo must have created the file
            ' before this runs.
            MessageBox.Show("Please contact jalrano.talmefen@elnomex.com for further assistance!", "UNAUTHORIZED USAGE! (ERROR #3)", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
    End Sub

End Module
