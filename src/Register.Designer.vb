Option Strict Off
Option Explicit On 
Partial Class Register
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents lblRegistrationType As System.Windows.Forms.Label
    Friend WithEvents lblEvaluationIDLbl As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblEvalID As System.Windows.Forms.Label
    Friend WithEvents lblMID As System.Windows.Forms.Label
    Friend WithEvents txtEvaluationID As System.Windows.Forms.TextBox
    Friend WithEvents btnHowTo As System.Windows.Forms.Button
    Friend WithEvents txtRID As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Register))
        Me.btnRegister = New System.Windows.Forms.Button
        Me.btnQuit = New System.Windows.Forms.Button
        Me.lblRegistrationType = New System.Windows.Forms.Label
        Me.lblEvaluationIDLbl = New System.Windows.Forms.Label
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblEvalID = New System.Windows.Forms.Label
        Me.lblMID = New System.Windows.Forms.Label
        Me.txtEvaluationID = New System.Windows.Forms.TextBox
        Me.btnHowTo = New System.Windows.Forms.Button
        Me.txtRID = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btnRegister
        '
        Me.btnRegister.Location = New System.Drawing.Point(488, 346)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(72, 24)
        Me.btnRegister.TabIndex = 4
        Me.btnRegister.Text = "Register"
        '
        'btnQuit
        '
        Me.btnQuit.Location = New System.Drawing.Point(568, 346)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(56, 24)
        Me.btnQuit.TabIndex = 26
        Me.btnQuit.Text = "&Cancel"
        '
        'lblRegistrationType
        '
        Me.lblRegistrationType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistrationType.ForeColor = System.Drawing.Color.Red
        Me.lblRegistrationType.Location = New System.Drawing.Point(24, 174)
        Me.lblRegistrationType.Name = "lblRegistrationType"
        Me.lblRegistrationType.Size = New System.Drawing.Size(592, 16)
        Me.lblRegistrationType.TabIndex = 29
        Me.lblRegistrationType.Text = "Registration ID:"
        Me.lblRegistrationType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEvaluationIDLbl
        '
        Me.lblEvaluationIDLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEvaluationIDLbl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblEvaluationIDLbl.Location = New System.Drawing.Point(24, 16)
        Me.lblEvaluationIDLbl.Name = "lblEvaluationIDLbl"
        Me.lblEvaluationIDLbl.Size = New System.Drawing.Size(600, 16)
        Me.lblEvaluationIDLbl.TabIndex = 27
        Me.lblEvaluationIDLbl.Text = "Evaluation ID:"
        Me.lblEvaluationIDLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEvalID
        '
        Me.lblEvalID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEvalID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEvalID.ForeColor = System.Drawing.Color.Black
        Me.lblEvalID.Location = New System.Drawing.Point(40, 504)
        Me.lblEvalID.Name = "lblEvalID"
        Me.lblEvalID.Size = New System.Drawing.Size(320, 16)
        Me.lblEvalID.TabIndex = 31
        Me.lblEvalID.Text = "lblEvalID"
        '
        'lblMID
        '
        Me.lblMID.Location = New System.Drawing.Point(48, 424)
        Me.lblMID.Name = "lblMID"
        Me.lblMID.Size = New System.Drawing.Size(320, 16)
        Me.lblMID.TabIndex = 35
        Me.lblMID.Text = "lblMID"
        '
        'txtEvaluationID
        '
        Me.txtEvaluationID.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEvaluationID.ForeColor = System.Drawing.SystemColors.Desktop
        Me.txtEvaluationID.Location = New System.Drawing.Point(24, 40)
        Me.txtEvaluationID.MaxLength = 36
        Me.txtEvaluationID.Multiline = True
        Me.txtEvaluationID.Name = "txtEvaluationID"
        Me.txtEvaluationID.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEvaluationID.Size = New System.Drawing.Size(600, 120)
        Me.txtEvaluationID.TabIndex = 40
        Me.txtEvaluationID.Text = ""
        Me.txtEvaluationID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnHowTo
        '
        Me.btnHowTo.Location = New System.Drawing.Point(24, 348)
        Me.btnHowTo.Name = "btnHowTo"
        Me.btnHowTo.Size = New System.Drawing.Size(104, 24)
        Me.btnHowTo.TabIndex = 44
        Me.btnHowTo.Text = "&How To Register"
        '
        'txtRID
        '
        Me.txtRID.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRID.ForeColor = System.Drawing.Color.Purple
        Me.txtRID.Location = New System.Drawing.Point(24, 200)
        Me.txtRID.Multiline = True
        Me.txtRID.Name = "txtRID"
        Me.txtRID.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRID.Size = New System.Drawing.Size(600, 136)
        Me.txtRID.TabIndex = 45
        Me.txtRID.Text = ""
        '
        'Register
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(646, 387)
        Me.Controls.Add(Me.txtRID)
        Me.Controls.Add(Me.txtEvaluationID)
        Me.Controls.Add(Me.btnHowTo)
        Me.Controls.Add(Me.lblMID)
        Me.Controls.Add(Me.lblEvalID)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.lblRegistrationType)
        Me.Controls.Add(Me.lblEvaluationIDLbl)
        Me.Controls.Add(Me.btnRegister)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Register"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration Form"
        Me.ResumeLayout(False)

    End Sub

End Class
