' Runs the registration dialog. On load it shows either the registered state or the remaining
' evaluation days, and puts the stored registration line in the matching text box. Register
' decrypts the entered ID, splits it into registration fields held in shared variables, saves them
' and marks the program registered. Quit and Register both close the form, and bCancelflag tells
' the caller which of the two was used. How To shows purchase instructions.
Option Strict Off
Option Explicit On 
Public Class Register

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With ToolTip
            .SetToolTip(txtRID, " Enter your registration number here ")
            .SetToolTip(btnHowTo, " Instructions on how to register ")
            .SetToolTip(btnRegister, " Click to register ")
            .SetToolTip(btnQuit, " Quit ")
        End With

        ' A registered copy hides the purchase buttons and shows the line in txtRID. An evaluation
        ' copy shows it in txtEvaluationID so it can be copied into an order.
        If bRegistered = True Then
            btnHowTo.Visible = False
            btnRegister.Visible = False
            Me.Text = sProgramName & " Has Been Registered"
            txtRID.Text = sInitialRegLine
        Else
            btnHowTo.Visible = True
            btnRegister.Visible = True
            Me.Text = "Evaluation days remain: " & nDaysRemain.ToString
            txtEvaluationID.Text = sInitialRegLine
        End If

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' True means the user left without attempting registration.
        bCancelflag = True
        Me.Close()
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        DecryptRegInfo()
        ' Set after DecryptRegInfo returns, whether it accepted the ID or stopped with a message.
        bCancelflag = False
        Me.Close()
    End Sub

    Private Sub DecryptRegInfo()
        If txtRID.Text = "" Then
            MessageBox.Show("Missing Registration ID", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Decrypt signals an unusable ID by returning Nothing.
        Dim sTemp As String = Decrypt(txtRID.Text)
        If sTemp Is Nothing Then
            MessageBox.Show("Invalid registration ID", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        Else
            ' The decrypted text holds at least six backtick-separated fields in fixed order. With
            ' fewer fields, the indexing below raises an out-of-range exception.
            Dim sRegArray() As String = ParseLine(sTemp, "`")
            ' With Option Strict Off, the text converts implicitly to a date, and text that is not
            ' a valid date throws here.
            dtFirstRunDate = sRegArray(0)
            sProgramName = sRegArray(1)
            sVersion = sRegArray(2)
            sCustomerName = sRegArray(3)
            sLicenseNumber = sRegArray(4)
            sMachineID = sRegArray(5)
            ' The fields are saved before bRegistered is set, so the flag is raised only after
            ' SaveRegInfo returns.
            SaveRegInfo()
            bRegistered = True
            MessageBox.Show("Thank you for registering " & sProgramName, "REGISTRATION SUCCESSFUL", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub btnHowTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHowTo.Click
        Dim sInstruct As String
        ' sProductURL supplies the purchase location shown to the user.
        sInstruct = "The registered version can be purchased from:" & vbCrLf & sProductURL & _
        vbCrLf & vbCrLf & _
        "You will be sent a Registration ID to permanently" & vbCrLf & _
        "activate your software and remove the nag screen." & vbCrLf & vbCrLf & _
        "You MUST include the Evaluation ID, your name, " & vbCrLf & _
        "mailing address, and e-mail address." & vbCrLf & vbCrLf & _
        "The best way to send the evaluation ID is to copy " & vbCrLf & _
        "and paste it directly into your e-mail.  If you prefer" & vbCrLf & _
        "to order by mail, then copy and paste the evaluation" & vbCrLf & _
        "ID into NotePad, print, and mail it along with the" & vbCrLf & _
        "registration form. "
        MessageBox.Show(sInstruct, "How To Register " & sProgramName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
