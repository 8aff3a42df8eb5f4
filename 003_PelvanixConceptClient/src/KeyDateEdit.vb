' Dialog for adding or editing one KeyDate record. The parameterless constructor starts a new
' record dated today, and the other constructor loads an existing record into the controls. Only
' the OK handler copies control values into the public KeyDate field, after which the caller reads
' KeyDate.
Imports Pelvanix.Concept.Objects

Partial Public Class KeyDateEdit
    Public KeyDate As Objects.Guests.KeyDate
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        dateDate.DateTime = System.DateTime.Today
        KeyDate = New Objects.Guests.KeyDate
        Me.Text = "Add New Important Date"
    End Sub
    ''' <summary>
    ''' Keeps Value in KeyDate so that OK writes back to it, and maps the Annual flag onto the
    ''' checkbox state.
    ''' </summary>
    Public Sub New(ByRef Value As Objects.Guests.KeyDate)
        MyBase.New()
        InitializeComponent()
        KeyDate = Value
        dateDate.DateTime = Value.Date
        txtTitle.Text = Value.Description
        txtNotes.Text = Value.Notes
        If Value.Annual Then
            chkAnnual.CheckState = CheckState.Checked
        Else
            chkAnnual.CheckState = CheckState.Unchecked
        End If
        Me.Text = "Edit Key Date"
    End Sub

    ''' <summary>
    ''' Cancel never touches KeyDate, so it keeps the values it had before the dialog. Setting
    ''' DialogResult closes a modal dialog with that result.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        With KeyDate
            .Date = dateDate.DateTime
            .Description = txtTitle.Text
            .Notes = txtNotes.Text
            If chkAnnual.CheckState = CheckState.Checked Then
                .Annual = True
            Else
                .Annual = False
            End If
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
