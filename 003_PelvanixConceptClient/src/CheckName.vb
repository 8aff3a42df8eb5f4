''' <summary>
''' Edits a guest's name parts in a dialog. Loading fills the title and suffix choices and copies
''' the guest's current values into the fields. OK writes each trimmed, non-empty field back to the
''' stored guest and closes with OK. Cancel closes without writing anything.
''' </summary>
Public Class CheckName
    Private MyGuest As Objects.Guests.Guest

    Sub New(ByRef value As Objects.Guests.Guest)
        MyBase.New()
        InitializeComponent()
        Me.MyGuest = value

    End Sub
    Private Sub CheckName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Show Title
        With Me.cmbTitle.Properties.Items
            .Add("Dr.")
            .Add("Miss.")
            .Add("Mr.")
            .Add("Mrs.")
            .Add("Ms.")
            .Add("Prof.")

        End With

        With Me.cmbSuffix.Properties.Items
            .Add("I")
            .Add("II")
            .Add("III")
            .Add("Jr.")
            .Add("Sr.")
            .Add("Esq.")

        End With
        Me.cmbTitle.Text = Me.MyGuest.Title
        Me.txtFirst.Text = Me.MyGuest.FirstName
        Me.txtMiddle.Text = Me.MyGuest.MiddleName
        Me.txtLast.Text = Me.MyGuest.LastName
        Me.cmbSuffix.Text = Me.MyGuest.Suffix
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        With Me.MyGuest
            ' The `>` comparison is true for any non-empty string, so a blank field keeps the old
            ' value. For example, clearing a middle name of "A" to spaces trims to "", which is
            ' not written, so "A" stays.
            If Me.cmbTitle.Text.Trim > String.Empty Then .Title = Me.cmbTitle.Text.Trim
            If Me.txtFirst.Text.Trim > String.Empty Then .FirstName = Me.txtFirst.Text.Trim
            If Me.txtMiddle.Text.Trim > String.Empty Then .MiddleName = Me.txtMiddle.Text.Trim
            If Me.txtLast.Text.Trim > String.Empty Then .LastName = Me.txtLast.Text.Trim
            If Me.cmbSuffix.Text.Trim > String.Empty Then .Suffix = Me.cmbSuffix.Text.Trim
        End With
        ' Setting DialogResult lets a ShowDialog caller tell OK apart from Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The guest is untouched here, because field values are written back only in btnOk_Click.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
