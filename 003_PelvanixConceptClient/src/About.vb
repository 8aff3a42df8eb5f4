Public Class About

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.lblEdition.Text = "Pelvanix Concept " + MainForm.License.Type
        Me.lblVersion.Text = "Version: " + Application.ProductVersion
        Me.lblRegisteredTo.Text = "Registered To: " + MainForm.License.User
        Me.lblLicense.Text = "License Type: " + MainForm.License.Type

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
