' Dialog for editing an Address: on load it copies the five fields into text boxes, and OK writes
' the edited text back to the same object. OK closes with DialogResult OK and Cancel with Cancel.
Imports Pelvanix.Concept.Objects.Guests

Public Class CheckAddress
    Private _address As Address
    Public Property Address() As Address
        Get
            Return _address
        End Get
        Set(ByVal Value As Address)
            _address = Value
        End Set
    End Property

    Private Sub CheckAddress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Address must be set before the form is shown, or this block fails on load.
        With Address
            txtStreet.Text = .Street
            txtCity.Text = .City
            txtState.Text = .State
            txtZip.Text = .Zip
            txtCountry.Text = .Country
        End With
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Text goes straight into the object held by Address, so the caller sees the edits through
        ' that reference.
        With Address
            .Street = txtStreet.Text
            .City = txtCity.Text
            .State = txtState.Text
            .Zip = txtZip.Text
            .Country = txtCountry.Text
        End With
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Only OK writes back, so cancelling leaves Address as it was.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
