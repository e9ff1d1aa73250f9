''' <summary>
''' Shows an About box filled only through write-only properties. Each setter copies its value
''' straight into the title bar, one label, the logo picture box or the form icon, and nothing can
''' be read back, so a caller sets them before showing the form. The OK button only closes it.
''' </summary>
Public Class FrmAbout

    ''' <summary>
    ''' InitializeComponent has to run before any setter, because the setters write to the labels
    ''' and picture box that it creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public WriteOnly Property TitleBarText() As String
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property

    Public WriteOnly Property ApplicationInfo() As String
        Set(ByVal Value As String)
            lblApplicationInfo.Text = Value
        End Set
    End Property

    Public WriteOnly Property VersionInfo() As String
        Set(ByVal Value As String)
            lblVersionInfo.Text = Value
        End Set
    End Property

    Public WriteOnly Property ProductDescription() As String
        Set(ByVal Value As String)
            lblProductDescription.Text = Value
        End Set
    End Property

    Public WriteOnly Property CopyrightInfo() As String
        Set(ByVal Value As String)
            lblCopyrightInfo.Text = Value
        End Set
    End Property

    Public WriteOnly Property RegistrationID() As String
        Set(ByVal Value As String)
            lblRegistrationID.Text = Value
        End Set
    End Property

    Public WriteOnly Property ProductLogo() As Bitmap
        Set(ByVal Value As Bitmap)
            picLogo.Image = Value
        End Set
    End Property

    Public WriteOnly Property ProductIcon() As Icon
        Set(ByVal Value As Icon)
            Me.Icon = Value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
