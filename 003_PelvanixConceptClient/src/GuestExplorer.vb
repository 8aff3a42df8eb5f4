' A guest browsing form binds a DevExpress grid to the repository's guest data and lets the user
' open, create, delete, print and filter guests. Double-clicking a row or running the GuestNew
' action opens a modal Profile dialog, after which the grid layout is refreshed so the changes
' redraw. A docked search pane switches between text, single-date and date-range panels, and each
' panel's edits route to handlers that act only when their radio button is checked. Named actions
' registered in RegisterActions dispatch to the Do* handlers. The print header repeats whatever
' row filter the search has applied.
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraPrinting

Partial Public Class GuestExplorer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' InitializeComponent has to run first so that the grid, combos and dock exist. The
        ' search-field combo is then filled from the view's column captions, which are what the
        ' text search later matches against.
        Me.gridGuests.DataSource = Repository.GuestDataAdapter

        ' Localizer.Active is a static setting, so the German strings apply to XtraEditors'
        ' built-in texts everywhere in the application, not only on this form.
        Dim loc As New GermanLocalizer

        'assign your localization strings to the XtraEditors.Controls.Localizer.Active
        DevExpress.XtraEditors.Controls.Localizer.Active = loc

        FillcmbSearchField()

        Dim oc As New DevExpress.Utils.Drawing.Office2003Colors
        ' The dock background comes from the Office 2003 palette, indexed by an enum value cast
        ' from an integer.
        Me.dockSearch.BackColor = oc(CType(14, DevExpress.Utils.Drawing.Office2003Color))

    End Sub

    Private Sub XtraGrid1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridGuests.DoubleClick
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' MousePosition is in screen coordinates, so it is converted to grid client coordinates
        ' before hit-testing the view.
        Dim ghi As GridHitInfo = GridView1.CalcHitInfo(Me.gridGuests.PointToClient(MousePosition))

        ' Group rows and the new-item row have negative handles in XtraGrid, so only real data
        ' rows open a profile. The guest that opens is the first selected row.
        If ghi.InRow And ghi.RowHandle > -1 Then
            Dim guest As Objects.Guests.Guest = GridView1.GetRow(GridView1.GetSelectedRows(0))
            If Not guest Is Nothing Then
                Dim guestForm As New Guests.Forms.Profile(guest)

                guestForm.ShowDialog(Me)
                ' The profile dialog is modal, so by this point any edits are done, and
                ' LayoutChanged redraws the rows to show them.
                GridView1.LayoutChanged()

            End If
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

#Region "Search Options"

    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Dim rowFound As Boolean = Me.GridView1.FocusedRowHandle > -1
    End Sub

    ''' <summary>
    ''' Only the first column whose caption equals the combo text is filtered, because of the Exit
    ''' For. For a column captioned City with field name City, typing Ber gives the filter [City]
    ''' LIKE 'Ber*', and the same text is shown as the display string.
    ''' </summary>
    Private Sub txtSearch_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.EditValueChanged
        Cursor = Cursors.WaitCursor
        'find the column
        For Each col As GridColumn In GridView1.Columns
            If col.Caption = cmbSearchField.Text Then
                ' With late binding, a Nothing edit value also compares equal to String.Empty, so
                ' clearing the box and nulling it both reach ClearColumnsFilter. That call removes
                ' the filters on every column, not only this one.
                If Not txtSearch.EditValue = String.Empty Then
                    Dim ds As String
                    Dim fi As String
                    Dim s As String
                    Dim searchText As String = Me.txtSearch.Text.Replace("'", "''")

                    ' The Telephone column shows DefaultTelephoneString, but the filter runs on
                    ' the DefaultTelephone.PhoneNumber path. Typing 555 gives
                    ' [DefaultTelephone.PhoneNumber] LIKE '555*'. Quotes in the text are doubled,
                    ' so O'Neil stays one string literal: 'O''Neil*'.
                    If col.FieldName = "DefaultTelephoneString" Then
                        fi = String.Format("[{0}] LIKE '{1}*'", "DefaultTelephone.PhoneNumber", searchText)
                        ds = String.Format("[{0}] LIKE '{1}*'", "DefaultTelephone.PhoneNumber", searchText)
                        s = "DefaultTelephone.PhoneNumber"
                    Else
                        fi = String.Format("[{0}] LIKE '{1}*'", col.FieldName, searchText)
                        ds = String.Format("[{0}] LIKE '{1}*'", col.Caption, searchText)
                        s = col.FieldName
                    End If


                    ' Setting FilterInfo replaces this column's filter only. A filter set earlier
                    ' on a different column stays in effect until the text is cleared.
                    col.FilterInfo = New ColumnFilterInfo(fi, ds)

                Else
                    GridView1.ClearColumnsFilter()
                End If
                Exit For
            End If
        Next
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Every column caption is added, including hidden columns. Items are never cleared first, so a
    ''' second call would list duplicates. SelectedIndex 0 needs at least one column.
    ''' </summary>
    Public Sub FillcmbSearchField()
        For Each col As GridColumn In GridView1.Columns
            Me.cmbSearchField.Properties.Items.Add(col.Caption)
        Next
        Me.cmbSearchField.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' One handler serves all three radio editors and checks them in a fixed order. Date and Date
    ''' Range share cmbSearchInDates, so both bring it to the front while Normal shows
    ''' cmbSearchInNormal.
    ''' </summary>
    Private Sub rdioSearchType_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdioNormalSearch.EditValueChanged, rdioDateRangeSearch.EditValueChanged, rdioDateSearch.EditValueChanged
        If rdioNormalSearch.CheckState = CheckState.Checked Then
            Me.panelRegularSearch.BringToFront()
            Me.cmbSearchInNormal.BringToFront()
            Me.txtSearch.Focus()
        ElseIf Me.rdioDateSearch.CheckState = CheckState.Checked Then
            Me.panelDateSearch.BringToFront()
            Me.cmbSearchInDates.BringToFront()
            Me.dateSearch.Focus()
        ElseIf Me.rdioDateRangeSearch.CheckState = CheckState.Checked Then
            Me.panelDateRangeSearch.BringToFront()
            Me.cmbSearchInDates.BringToFront()
            Me.dateSearchFrom.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The filter text targets the column whose caption equals the selected date field. Unlike the
    ''' text search, it writes the field name with no brackets.
    ''' </summary>
    Public Sub DateSearchGuests()
        If Me.dateSearch.EditValue Is Nothing Then
        End If
        Dim fi As String
        Dim d As Date = Me.dateSearch.DateTime
        For Each col As GridColumn In GridView1.Columns
            If col.Caption = Me.cmbSearchInDates.EditValue Then
                If Me.chkSearchDateIgnoreYear.CheckState = CheckState.Checked Then
                    'show all guests where the date specified matches to the Month and Day only
                    'ex [ExpirationDate] = #12/25*#
                    fi = col.FieldName & " = #" & d.ToString("M/d") & "*#"

                Else
                    ' ToShortDateString follows the current culture, so the literal between the #
                    ' marks is in day.month.year order under a German culture and month/day/year
                    ' under US English.
                    fi = col.FieldName & " = #" & d.ToShortDateString & "#"
                End If

                Try
                Catch ex As Exception
                    MessageBox.Show("An error occurred: " & vbCrLf & vbCrLf & ex.ToString())
                End Try

                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' If either end of the range is empty, nothing is built. With Ignore Year checked, March 1 to
    ''' April 15 on field F gives F &gt;= #3/1*# AND F &lt;= # 4/15*#.
    ''' </summary>
    Public Sub DateRangeSearchGuests()
        'show all guests between the two dates specified by the users.
        Dim fi As String
        If Me.dateSearchFrom.EditValue Is Nothing Or Me.dateSearchTo.EditValue Is Nothing Then
        Else
            Dim df As Date = Me.dateSearchFrom.DateTime
            Dim dt As Date = Me.dateSearchTo.DateTime

            For Each col As GridColumn In GridView1.Columns
                If col.Caption = Me.cmbSearchInDates.EditValue Then

                    If Me.chkDateRangeIgnoreYear.CheckState = CheckState.Checked Then
                        'show all guests where the date specified matches to the Month and Day only
                        fi = col.FieldName & " >= #" & df.ToString("M/d") & _
                                     "*# AND " & _
                                     col.FieldName & " <= # " & dt.ToString("M/d") & "*#"

                    Else
                        fi = col.FieldName & " >= #" & df.ToShortDateString & _
                             "# AND " & _
                             col.FieldName & " <= # " & dt.ToShortDateString & "#"
                    End If

                    Try
                    Catch ex As Exception
                        MessageBox.Show("An error occurred: " & vbCrLf & vbCrLf & ex.ToString())
                    End Try

                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The date editor and its ignore-year box both re-run the single-date search, but only while
    ''' Date mode is selected.
    ''' </summary>
    Private Sub dateSearch_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSearchDateIgnoreYear.EditValueChanged, dateSearch.EditValueChanged
        If rdioDateSearch.CheckState = CheckState.Checked Then DateSearchGuests()
    End Sub

    ''' <summary>
    ''' Changing the date-field combo also re-runs the range search, but only in Date Range mode.
    ''' </summary>
    Private Sub dateRangeSearch_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDateRangeIgnoreYear.EditValueChanged, cmbSearchInDates.EditValueChanged, dateSearchFrom.EditValueChanged, dateSearchTo.EditValueChanged
        If rdioDateRangeSearch.CheckState = CheckState.Checked Then DateRangeSearchGuests()
    End Sub

#End Region

    Private Sub tbBtnColumnCustomization_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ShowColumnCustomization()
    End Sub
    ''' <summary>
    ''' Opens the view's column customization window, gives it a fixed 200 by 200 tool-window frame,
    ''' and places its bottom-right corner on the grid's bottom-right corner in screen coordinates.
    ''' A fresh hint label is created and docked on top each time.
    ''' </summary>
    Private Sub ShowColumnCustomization()

        Dim labelDragMessage As New Label
        labelDragMessage.Dock = DockStyle.Top
        labelDragMessage.Text = "Drag a column header to show or hide that column"
        labelDragMessage.BackColor = SystemColors.ControlDark
        labelDragMessage.TextAlign = ContentAlignment.MiddleLeft
        labelDragMessage.Height = 35

        ' CustomizationForm exists only after ColumnsCustomization has shown it, so the styling
        ' has to come after this call.
        GridView1.ColumnsCustomization()
        With GridView1.CustomizationForm
            .FormBorderStyle = FormBorderStyle.SizableToolWindow
            .Text = "Column Customization"
            .Size = New Size(200, 200)
            ' .Width and .Height are read after Size is set, so the offset is 200 pixels from each
            ' edge of the grid.
            .Location = gridGuests.PointToScreen(New Point(gridGuests.Width - .Width, gridGuests.Height - .Height))
        End With

        GridView1.CustomizationForm.Controls.Add(labelDragMessage)

    End Sub


    Private Sub tbBtnMakeReservation_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim form As New BookingDialog
        Dim guest As Objects.Guests.Guest = GridView1.GetRow(GridView1.FocusedRowHandle)
        form.ShowDialog(Me)
    End Sub

#Region " Actions "

    ''' <summary>
    ''' The base actions are registered first. Each name then maps to a handler with the (key,
    ''' sender, e) signature that the action list invokes.
    ''' </summary>
    Protected Overrides Sub RegisterActions()
        MyBase.RegisterActions()

        ' Setup delegates for actions in the action list.
        Me.Actions.AddSupportedAction("GuestNew", AddressOf DoNewGuest)
        Me.Actions.AddSupportedAction("GuestDelete", AddressOf DoDeleteGuest)
        Me.Actions.AddSupportedAction("GuestPrint", AddressOf DoPrint)
        Me.Actions.AddSupportedAction("GuestLookup", AddressOf DoGuestLookup)

    End Sub


#Region "New Guest"

    Public Sub DoNewGuest(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Cursor.Current = Cursors.WaitCursor

        Dim frmNewGuest As New Guests.Forms.Profile()
        If frmNewGuest.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' LocateByValue searches the gcId column from row handle 0 for the new guest's Oid and
            ' returns that row's handle, which is then selected.
            Me.GridView1.SelectRow(Me.GridView1.LocateByValue(0, Me.gcId, frmNewGuest.Guest.Oid))

            Me.GridView1.LayoutChanged()
        End If
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Delete"

    ''' <summary>
    ''' Deletion takes two confirmations, and both default to the negative button. An empty
    ''' selection reaches the catch either through the thrown error or through indexing an empty
    ''' selection array, and the message is shown instead of propagating.
    ''' </summary>
    Public Sub DoDeleteGuest(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim guest As Objects.Guests.Guest = GridView1.GetRow(GridView1.GetSelectedRows(0))
            If Not guest Is Nothing Then
                Dim result As DialogResult = MessageBox.Show("Are you sure that you want to delete guest: '" & guest.DisplayAs & "' ?", "Delete Guest", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                If result = Windows.Forms.DialogResult.Yes Then
                    Dim result2 As DialogResult = MessageBox.Show("Deleting this guest will also delete all of their reservations and activities. Press 'Ok' to Delete or 'Cancel' to exit.", "Delete Guest Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    If result2 = Windows.Forms.DialogResult.OK Then
                        guest.Delete()
                        ' After Delete and Save, the guest is removed from the in-memory
                        ' collection and the grid re-reads its data source so the row disappears.
                        guest.Save()

                        Repository.GuestCollection.Remove(guest)
                        Me.gridGuests.RefreshDataSource()
                    End If
                End If

            Else
                Throw New Exception("Error GE2: No Guest Selected.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Print"
    Public Sub DoPrint(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Cursor.Current = Cursors.WaitCursor

        ' CreateDocument raises CreatePageHeaderArea, so the header below is built before the
        ' preview opens.
        PrintableComponentLink1.CreateDocument(PrintingSystem1)
        PrintableComponentLink1.ShowPreviewDialog(Me)

        Cursor.Current = Cursors.Default

    End Sub
    Private Sub PrintableComponentLink1_CreatePageHeaderArea(ByVal sender As Object, ByVal e As DevExpress.XtraPrinting.CreateAreaEventArgs) Handles PrintableComponentLink1.CreatePageHeaderArea
        Dim graph As DevExpress.XtraPrinting.BrickGraphics = e.Graph
        Dim brick As DevExpress.XtraPrinting.PageInfoBrick
        Dim title As String = "Guest Report"

        ' Any non-empty filter string compares greater than String.Empty, so the active filter
        ' expression is appended to the title in brackets.
        If GridView1.RowFilter > String.Empty Then
            title &= " [" & GridView1.RowFilter & "]"
        End If

        graph.Modifier = BrickModifier.MarginalHeader

        Dim r As RectangleF = RectangleF.Empty
        graph.BackColor = Color.Transparent

        'Title
        graph.Font = New Font(graph.DefaultFont, FontStyle.Bold)
        ' All three bricks share an empty rectangle and are placed by alignment: the title in the
        ' center, the date/time (format "F") at the default near side, and the page counter at the
        ' far side.
        brick = graph.DrawPageInfo(PageInfo.None, title, Color.Black, r, BorderSide.None)
        brick.Alignment = BrickAlignment.Center


        graph.Font = New Font(graph.DefaultFont, FontStyle.Regular)

        brick = graph.DrawPageInfo(PageInfo.DateTime, "F", Color.Black, r, BorderSide.None)

        brick = graph.DrawPageInfo(DevExpress.XtraPrinting.PageInfo.NumberOfTotal, "Page {0} of {1}", Color.Black, r, BorderSide.None)
        brick.Alignment = BrickAlignment.Far

    End Sub

#End Region

#Region "Lookup"
    ''' <summary>
    ''' Toggles the search dock. Showing it focuses the input for the current mode, and hiding it
    ''' empties the text box. Either way ClearColumnsFilter runs last, so toggling always resets the
    ''' grid to unfiltered.
    ''' </summary>
    Public Sub DoGuestLookup(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        If Not dockSearch.DockWindowVisible Then
            dockSearch.ShowDockWindow()

            If rdioNormalSearch.CheckState = CheckState.Checked Then
                txtSearch.Focus()
            ElseIf Me.rdioDateSearch.CheckState = CheckState.Checked Then
                Me.dateSearch.Focus()
            ElseIf Me.rdioDateRangeSearch.CheckState = CheckState.Checked Then
                Me.dateSearchFrom.Focus()
            End If
        Else
            dockSearch.HideDockWindow()
            Me.txtSearch.EditValue = String.Empty
        End If
        GridView1.ClearColumnsFilter()
    End Sub
#End Region

#End Region

    Private Sub GridView1_GridMenuItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.GridMenuItemClickEventArgs) Handles GridView1.GridMenuItemClick
        ' The column header menu item at position 4 is taken over to open the custom customization
        ' window. Handled stops the grid's own action for that item.
        If e.MenuType = GridMenuType.Column And e.MenuItem.Index = 4 Then
            ShowColumnCustomization()
            e.Handled = True
        End If
    End Sub

    Private Sub RadioGroupSearchType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioGroupSearchType.SelectedIndexChanged

        Dim item As RadioGroupItem = Me.RadioGroupSearchType.Properties.Items(RadioGroupSearchType.SelectedIndex)
        If item.Description = "Normal" Then
        ElseIf item.Description = "Date" Then
        ElseIf item.Description = "Date Range" Then
        End If
    End Sub

    Private Sub GuestExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An "Express" license turns off column filtering, grouping and the group panel for this
        ' view.
        If MainForm.License.Type = "Express" Then
            GridView1.OptionsCustomization.AllowFilter = False
            GridView1.OptionsCustomization.AllowGroup = False
            GridView1.OptionsView.ShowGroupPanel = False
        End If
    End Sub

End Class
