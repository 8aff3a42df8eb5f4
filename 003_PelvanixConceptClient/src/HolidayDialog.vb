' Edits a HolidaySchedule in a modal form: the constructor fills the controls from the given
' schedule, or creates a new one, and keeps it. The status combo turns the time editors on or off.
' OK writes the controls back into that same object; Cancel leaves it unchanged.
Imports Pelvanix.Concept.Objects.Mapping

Public Class HolidayDialog

    ''' <summary>
    ''' ByRef, so a schedule created here for a Nothing argument reaches the caller's variable.
    ''' </summary>
    Public Sub New(ByRef value As HolidaySchedule)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        If value Is Nothing Then
            value = New HolidaySchedule
            Me.DateEdit1.EditValue = Date.Today
        Else
            Me.DateEdit1.EditValue = value.Date
            Me.txtDescription.Text = value.Name
            Me.TimeEditOpening.EditValue = value.OpeningTime
            Me.TimeEditClosing.EditValue = value.ClosingTime
            If value.IsOpen Then
                Me.cmbStatus.EditValue = "Open"
            Else
                Me.cmbStatus.EditValue = "Closed"
            End If
        End If
        ' OK changes this object in place, so the caller's reference sees the edits.
        Me.mHoliday = value
    End Sub

    Private mHoliday As HolidaySchedule

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        With Me.mHoliday
            .Date = Me.DateEdit1.EditValue
            .Name = Me.txtDescription.EditValue
            ' Open or closed is read from the editor's enabled state, which the status handler
            ' keeps in step with the combo.
            .IsOpen = Me.TimeEditOpening.Enabled
            ' When closed, the earlier times stay as they were.
            If TimeEditOpening.Enabled Then
                .OpeningTime = Me.TimeEditOpening.Time
                .ClosingTime = Me.TimeEditClosing.Time
            End If
        End With
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmbStatus_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStatus.EditValueChanged
        ' Any value other than "Open" disables both time editors.
        If Me.cmbStatus.EditValue = "Open" Then
            Me.TimeEditOpening.Enabled = True
            Me.TimeEditClosing.Enabled = True
        Else
            Me.TimeEditOpening.Enabled = False
            Me.TimeEditClosing.Enabled = False
        End If
    End Sub

End Class
