''' <summary>
''' Edits a table's name, capacity and note. OK writes them into the table; Cancel leaves it as it
''' was.
''' </summary>
Public Class TableEdit
    Inherits System.Windows.Forms.Form

    Private _table As Table
    Friend WithEvents txtName As New TextBox
    Friend WithEvents numCapacity As New NumericUpDown
    Friend WithEvents txtNote As New TextBox
    Friend WithEvents btnOk As New Button
    Friend WithEvents btnCancel As New Button

    ''' <summary>
    ''' The controls are built in code and filled from the table, but only btnOk_Click writes back,
    ''' so Cancel leaves the table unchanged.
    ''' </summary>
    Public Sub New(ByVal table As Table)
        MyBase.New()
        _table = table
        AddRow("Table:", txtName, 12)
        AddRow("Capacity:", numCapacity, 40)
        AddRow("Note:", txtNote, 68)
        txtNote.Multiline = True
        txtNote.Height = 60
        numCapacity.Maximum = 1000
        btnOk.Text = "OK"
        btnOk.SetBounds(128, 140, 75, 23)
        btnCancel.Text = "Cancel"
        btnCancel.SetBounds(209, 140, 75, 23)
        ' Cancel closes the modal dialog through its DialogResult without running code.
        btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
        Me.ClientSize = New Size(296, 175)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Table Properties"

        txtName.Text = table.Name
        ' Setting Value outside 0 to 1000 would throw, so capacity is clamped first: 1500 shows as
        ' 1000 and -2 as 0, and OK then saves that clamped value.
        numCapacity.Value = Math.Max(0, Math.Min(table.Capacity, 1000))
        txtNote.Text = table.Note
    End Sub

    ''' <summary>
    ''' The caption sits 3 pixels below its editor's top so their text lines up.
    ''' </summary>
    Private Sub AddRow(ByVal caption As String, ByVal editor As Control, ByVal top As Integer)
        Dim l As New Label
        l.Text = caption
        l.SetBounds(12, top + 3, 70, 16)
        editor.SetBounds(88, top, 196, 20)
        Me.Controls.AddRange(New Control() {l, editor})
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        _table.Name = txtName.Text
        _table.Capacity = CInt(numCapacity.Value)
        _table.Note = txtNote.Text
        ' Setting DialogResult closes the modal form once all three fields are written.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
