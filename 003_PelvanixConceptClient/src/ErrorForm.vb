' Displays an exception in a dialog. Assigning Exception fills the message label and the
' full-detail box. The details button switches the form between a compact and an expanded height.
' After the dialog closes, the caller reads SendErrorReport from the checkbox state.
Imports DevExpress.XtraEditors

Public Class ErrorForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property Exception() As System.Exception
        Get
            Return Nothing
        End Get
        Set(ByVal value As Exception)
            Me.lblErrorMessage.Text = value.Message
            Me.txtErrorFull.Text = value.ToString
        End Set

    End Property
    Public ReadOnly Property SendErrorReport() As Boolean
        Get
            If Me.CheckBox1.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Private Sub btnShowDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowDetail.Click

        ' Only an exact height of 312 counts as expanded, so any other height, such as after a
        ' manual resize, switches to 312.
        If Me.Height = 312 Then
            Me.Height = 152
            Me.btnShowDetail.Text = "Show Details"
        Else
            Me.Height = 312
            Me.btnShowDetail.Text = "Hide Details"
        End If


    End Sub

    Private Sub txtErrorFull_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtErrorFull.KeyPress
        e.Handled = True
    End Sub
End Class
