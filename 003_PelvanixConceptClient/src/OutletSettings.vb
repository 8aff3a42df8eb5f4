' Edits one outlet object supplied through the Outlet property, which must be set before the form
' loads because the Load handler reads its name and binds its two schedule lists to the grids. The
' holiday grid's view drives add, edit and remove actions through HolidayDialog and confirmation
' prompts. Holiday changes go straight into the outlet's lists, while the name text is copied back
' only when OK is clicked.
Imports DevExpress.XtraGrid

Public Class OutletSettings
    Inherits System.Windows.Forms.Form

#Region " Methods & Properties"

    Private OutletCore As Concept.Objects.Mapping.Outlet

    Public Property Outlet() As Concept.Objects.Mapping.Outlet
        Get
            Return OutletCore
        End Get
        Set(ByVal Value As Concept.Objects.Mapping.Outlet)
            OutletCore = Value
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub ScaleCore(ByVal dx As Single, ByVal dy As Single)
        ' Base scaling is passed as a delegate rather than called directly, so ScaleHoldingPages
        ' decides when it runs relative to the pages of tabSettings.
        ScaleHoldingPages(tabSettings, Sub() MyBase.ScaleCore(dx, dy))
    End Sub

#Region " On Form Load"

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Outlet Settings: " + Me.Outlet.Name
        txtOutletName.Text = Me.Outlet.Name

        ' Both grids bind to the outlet's own lists, and the add, remove and edit handlers below
        ' change those lists directly, so Cancel does not undo them.
        gridRegularSchedule.DataSource = Me.Outlet.RegularSchedule
        gridHolidaySchedule.DataSource = Me.Outlet.HolidaySchedule
    End Sub

#End Region

    Private Sub lnkAddHoliday_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAddHoliday.LinkClicked
        Dim NewHoliday As Concept.Objects.Mapping.HolidaySchedule
        Dim HolidayDlg As New HolidayDialog(NewHoliday)

        ' The holiday is added only when the dialog returns OK, so cancelling the dialog leaves
        ' the schedule unchanged.
        If HolidayDlg.ShowDialog(Me) = DialogResult.OK Then
            Me.Outlet.HolidaySchedule.Add(NewHoliday)
        End If
    End Sub

    Private Sub lnkRemoveHoliday_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRemoveHoliday.LinkClicked
        If MessageBox.Show("Are you sure that you want to remove this scheduled Holiday?", "Confirm delete?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim HoliDay As Concept.Objects.Mapping.HolidaySchedule
            ' GetRow returns Object, so the focused row is converted implicitly to the holiday
            ' type.
            HoliDay = Me.GridView1.GetRow(Me.GridView1.FocusedRowHandle)
            Me.Outlet.HolidaySchedule.Remove(HoliDay)
            ' Besides leaving the outlet's list, the removed holiday is recorded in
            ' Repository.RemovedObjects.
            Repository.RemovedObjects.Add(HoliDay)
        End If
    End Sub


    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' A handle below zero means no ordinary data row is focused, so the remove link is
        ' disabled until a real row gets focus.
        If Me.GridView1.FocusedRowHandle >= 0 Then
            Me.lnkRemoveHoliday.Enabled = True
        Else
            Me.lnkRemoveHoliday.Enabled = False
        End If
    End Sub

    Private Sub GridControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridHolidaySchedule.DoubleClick
        Me.Cursor = Cursors.WaitCursor
        If Me.GridView1.FocusedRowHandle > -1 Then
            Dim EditHoliday As Concept.Objects.Mapping.HolidaySchedule
            EditHoliday = GridView1.GetRow(GridView1.FocusedRowHandle)

            Dim HolidayDlg As New HolidayDialog(EditHoliday)
            ' The dialog result is ignored, and the grid is refreshed either way so that any
            ' changes made to the holiday are shown.
            HolidayDlg.ShowDialog(Me)
            Me.gridHolidaySchedule.RefreshDataSource()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' If assigning the name throws, DialogResult is never set, so the form stays open
            ' after the error is shown and written to debug output.
            Me.Outlet.Name = Me.txtOutletName.Text
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.ToString)
            System.Diagnostics.Debug.WriteLine(ex.ToString)
        End Try
    End Sub


End Class
