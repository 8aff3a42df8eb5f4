' Provides a settings dialog for one Section, whose property must be set before the form loads. It
' copies the section's name, booking interval and turn time into editors and binds its regular and
' holiday schedules to grids. Its tables are listed with each Table object kept in the item's Tag.
' Table and holiday additions, edits and removals act directly on the Section's collections, while
' name, interval and turn time are written back only when OK is pressed.
Imports DevExpress.XtraGrid.Views.Grid
Imports Pelvanix.Concept.Objects.Mapping

Public Class SectionSettings

#Region "Long Properties"
       ''' <summary>
       ''' Backing field for Section; the form reads it on load and writes to it when OK is pressed.
       ''' </summary>
       Private SectionCore As Section
       Public Property Section() As Section
           Get
               Return SectionCore
           End Get
           Set(ByVal Value As Section)
               SectionCore = Value
           End Set
       End Property
#End Region

#Region "Initialize"
       Public Sub New()
           MyBase.New()

           'This call is required by the Windows Form Designer.
           InitializeComponent()

           'Add any initialization after the InitializeComponent() call
       End Sub

       Protected Overrides Sub ScaleCore(ByVal dx As Single, ByVal dy As Single)
           ' Hands ScaleHoldingPages the tab control and the base ScaleCore call wrapped in a
           ' lambda, so the base scaling is run by that helper rather than called directly here.
           ScaleHoldingPages(tabSettings, Sub() MyBase.ScaleCore(dx, dy))
       End Sub
#End Region

#Region "Form Events"
       Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
           ' Section is dereferenced without a check, so the caller must assign it before showing
           ' the form.
           Me.Text = "Section Settings: " & Section.Name
           txtSectionName.Text = Section.Name
           spinBookingInterval.Value = Section.BookingInterval
           spinTableTurn.Value = Section.TurnTime

           ' The grids are bound to the section's own schedule collections, so adds and removes
           ' made elsewhere in this form change the section itself.
           gridRegularSchedule.DataSource = Section.RegularSchedule
           gridHolidaySchedule.DataSource = Section.HolidaySchedule

           For Each Table As Table In Section.TableCollection
               Dim Item As New ListViewItem(Table.Name)
               Item.SubItems.Add(Table.Capacity)
               Item.SubItems.Add(Table.Note)
               ' Tag holds the Table so the edit and remove handlers can get it back from the
               ' selected list item.
               Item.Tag = Table
               lvTables.Items.Add(Item)
           Next
       End Sub
#End Region

#Region "Holiday Schedule"
       Private Sub lnkAddHoliday_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAddHoliday.LinkClicked
           Dim Holiday As HolidaySchedule
           Dim dialog As New HolidayDialog(Holiday)
           If (System.Windows.Forms.DialogResult.OK = dialog.ShowDialog(Me)) Then
               Section.HolidaySchedule.Add(Holiday)
           End If
           dialog.Dispose()
       End Sub

       Private Sub lnkRemoveHoliday_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRemoveHoliday.LinkClicked
           If (MessageBox.Show("Are you sure that you want to remove this scheduled Holiday?", "Confirm delete?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes) Then
               ' FocusedRowHandle selects the focused row's HolidaySchedule, which is taken out of
               ' the section and also added to Repository.RemovedObjects.
               Dim Holiday As HolidaySchedule = CType(GridView1.GetRow(GridView1.FocusedRowHandle), HolidaySchedule)
               Section.HolidaySchedule.Remove(Holiday)
               Repository.RemovedObjects.Add(Holiday)
           End If
       End Sub

       Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
           ' DevExpress uses negative row handles for group rows and for no focused row, so
           ' removal is offered only when a data row is focused.
           If GridView1.FocusedRowHandle >= 0 Then
               lnkRemoveHoliday.Enabled = True
           Else
               lnkRemoveHoliday.Enabled = False
           End If
       End Sub

       Private Sub GridControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridHolidaySchedule.DoubleClick
           Cursor = Cursors.WaitCursor
           If (GridView1.FocusedRowHandle > -1) Then
               Dim Holiday As HolidaySchedule = CType(GridView1.GetRow(GridView1.FocusedRowHandle), HolidaySchedule)
               Dim dialog As New HolidayDialog(Holiday)
               ' The dialog result is not checked. RefreshDataSource then makes the grid redraw
               ' whatever values the dialog left on the object.
               dialog.ShowDialog(Me)
               dialog.Dispose()
               gridHolidaySchedule.RefreshDataSource()
           End If
           Cursor = Cursors.Default
       End Sub
#End Region

#Region "Table Management"
   Private Sub lvTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTables.SelectedIndexChanged
       ' Properties and Remove both read SelectedItems(0), so they are enabled only when exactly
       ' one item is selected.
       If lvTables.SelectedItems.Count = 1 Then
           btnTableProperties.Enabled = True
           btnRemoveTable.Enabled = True
           Return
       End If
       btnTableProperties.Enabled = False
       btnRemoveTable.Enabled = False
   End Sub

   Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
       Dim Table As Table = New Table
       ' New tables start with capacity 4 and a fresh Guid Oid. They join the section only if the
       ' edit dialog returns OK.
       Table.Capacity = 4
       Table.Name = "New Table"
       Table.Oid = Guid.NewGuid()
       Dim dialog As New TableEdit(Table)
       If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
           Section.TableCollection.Add(Table)
           Dim Item As New ListViewItem(Table.Name)
           Item.SubItems.Add(Table.Capacity)
           Item.SubItems.Add(Table.Note)
           Item.Tag = Table
           lvTables.Items.Add(Item)
       End If
       dialog.Dispose()
   End Sub

   Private Sub btnTableProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTableProperties.Click
       EditTable()
   End Sub

   Private Sub lvTables_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTables.DoubleClick
       EditTable()
   End Sub

   Public Sub EditTable()
       ' Takes the first selected item, so at least one list item must be selected when this runs.
       Dim Table As Table = lvTables.SelectedItems.Item(0).Tag
       Dim dialog As New TableEdit(Table)
       If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
           With lvTables.SelectedItems.Item(0)
               ' SubItems(0) is the item's own text. Indices 1 and 2 follow the capacity and note
               ' order used when the list was filled.
               .SubItems(0).Text = Table.Name
               .SubItems(1).Text = Table.Capacity
               .SubItems(2).Text = Table.Note
               .Tag = Table
           End With
       End If
       dialog.Dispose()
   End Sub

   Private Sub btnRemoveTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveTable.Click
       Dim Table As Table = lvTables.SelectedItems.Item(0).Tag
       Section.TableCollection.Remove(Table)
       Repository.RemovedObjects.Add(Table)
       ' The list item is removed last because SelectedItems(0) is read again here to find it.
       lvTables.Items.Remove(lvTables.SelectedItems.Item(0))
   End Sub
#End Region

#Region "Exit Buttons"
   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
       ' Setting DialogResult closes the modal form. Table and holiday changes already made to the
       ' section are not undone.
       Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
   End Sub

   Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
       Try
           Section.Name = txtSectionName.Text
           ' The spin editors hold decimal values. CType to Integer rounds to even, so 2.5 becomes
           ' 2 and 3.5 becomes 4.
           Section.TurnTime = CType(spinTableTurn.Value, Integer)
           Section.BookingInterval = CType(spinBookingInterval.Value, Integer)
           ' OK is only set if all three assignments succeed. If one throws, the message box
           ' appears and the form stays open.
           Me.DialogResult = System.Windows.Forms.DialogResult.OK
       Catch Ex As Exception
           MsgBox(Ex.ToString)
           Debug.WriteLine(Ex.ToString)
       End Try
   End Sub
#End Region

#Region "Stuff"
   Private Sub btnTableUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
   End Sub
#End Region

End Class
