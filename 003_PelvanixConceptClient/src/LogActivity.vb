Imports DevExpress.Xpo
Imports Pelvanix.Concept.Objects.Guests
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class LogActivity

    Public Sub New(ByVal guest As Guest)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        MyGuest = guest
        Text = "Log Activity for: " + guest.DisplayAs
    End Sub

#Region " Fields "
    Private MyGuest As Guest
    Public ActivityLog As Activity
#End Region

#Region " Events "
    Private Sub LogActivity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmp As Date
        Dim midnight As Date
        ' Both lists get 96 entries, 00:00 through 23:45; tmp and midnight start at the default
        ' date, and the exact equals test ends the loop because 15 minutes divides a day evenly.
        Do
            cmbStartTime.Properties.Items.Add(tmp.ToShortTimeString)
            cmbEndTime.Properties.Items.Add(tmp.ToShortTimeString)
            tmp = tmp.AddMinutes(15)
        Loop Until (tmp = midnight.AddDays(1))
    End Sub

    Private Sub btnLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLog.Click
        ' An amount or points that are not a number are refused before anything changes.
        If (txtAmountSpent.Text <> String.Empty AndAlso Not IsNumeric(txtAmountSpent.Text)) Or (txtPointsEarned.Text <> String.Empty AndAlso Not IsNumeric(txtPointsEarned.Text)) Then
            MessageBox.Show("The amount spent and the points earned must be numbers.", "Pelvanix Concept", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ActivityLog = New Activity
        With ActivityLog
            .Guest = MyGuest
            .Type = cmbActivityType.Text
            If Not (txtAmountSpent.Text.Equals(String.Empty)) Then
                .AmountSpent = CSng(txtAmountSpent.Text)
                ' The guest's total changes here, before any save is attempted; a failed save
                ' takes it back.
                MyGuest.AmountSpent += .AmountSpent
            End If
            .Comments = txtComments.Text
            .Date = CType(DateEdit1.EditValue, Date).Date
            .EndTime = cmbEndTime.Text
            .ItemsOrdered = txtItemsOrdered.Text
            If Not (txtPointsEarned.Text.Equals(String.Empty)) Then
                .PointsEarned = CInt(txtPointsEarned.Text)
                MyGuest.PointsBalance += .PointsEarned
            End If
            .Server = txtServer.Text
            .StartTime = cmbStartTime.Text
            .Table = txtTable.Text
            If chkFollowUpDate.CheckState = CheckState.Checked Then .FollowUpDate = dateFollowUp.EditValue
        End With


        Try
            MyGuest.ActivityCollection.Add(ActivityLog)
            ActivityLog.Save()
            ' The guest is saved whenever spending or points change it, refunds too; zero entries
            ' leave it unsaved.
            If (ActivityLog.AmountSpent <> 0) Or (ActivityLog.PointsEarned <> 0) Then _
                MyGuest.Save()
        Catch ex As Exception
            MsgBox("Error saving Guest Activity: " & ex.ToString)
            ' The guest gets back its totals and activities, and the dialog stays open.
            MyGuest.ActivityCollection.Remove(ActivityLog)
            MyGuest.AmountSpent -= ActivityLog.AmountSpent
            MyGuest.PointsBalance -= ActivityLog.PointsEarned
            Exit Sub
        End Try

        ' Reached only when the save succeeded.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub chkFollowUpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFollowUpDate.CheckStateChanged
        If chkFollowUpDate.CheckState = CheckState.Checked Then
            dateFollowUp.Enabled = True
        Else
            dateFollowUp.Enabled = False
        End If
    End Sub
#End Region

End Class
