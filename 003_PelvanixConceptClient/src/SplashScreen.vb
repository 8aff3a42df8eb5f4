''' <summary>
''' Shown over the main window while it loads its data; closed when the main window is ready.
''' </summary>
Public Class SplashScreen
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents lblEdition As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblRegisteredTo As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        lblProduct = NewLabel("Pelvanix Concept", 24, 14.0!, FontStyle.Bold)
        lblEdition = NewLabel("", 60, 9.75!, FontStyle.Bold)
        lblVersion = NewLabel("", 80, 8.25!, FontStyle.Regular)
        lblRegisteredTo = NewLabel("", 124, 8.25!, FontStyle.Regular)
        Me.BackColor = Color.White
        Me.ClientSize = New Size(360, 160)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Pelvanix Concept"
    End Sub

    Private Function NewLabel(ByVal text As String, ByVal top As Integer, ByVal size As Single, ByVal style As FontStyle) As Label
        Dim l As New Label
        l.Text = text
        l.Font = New Font("Microsoft Sans Serif", size, style)
        l.TextAlign = ContentAlignment.MiddleCenter
        l.SetBounds(10, top, 340, 24)
        Me.Controls.Add(l)
        Return l
    End Function

    Public Property Edition() As String
        Get
            Return lblEdition.Text
        End Get
        Set(ByVal Value As String)
            lblEdition.Text = Value
        End Set
    End Property

    Public Property Version() As String
        Get
            Return lblVersion.Text
        End Get
        Set(ByVal Value As String)
            lblVersion.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows the splash above its owner and paints it at once, since the owner's loading keeps
    ''' the message loop busy.
    ''' </summary>
    Public Sub ShowSplash(ByVal owner As IWin32Window)
        Me.Show(owner)
        Me.Refresh()
    End Sub

    Public Sub MainProgramIsReady()
        Me.Close()
    End Sub

End Class
