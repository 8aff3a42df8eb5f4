' Shows a grid of bookings for a chosen day or date range, narrowed by location, outlet or section
' and by the booking statuses switched on, and lets the user add, open, print and report on them.
' Toolbar actions registered in RegisterActions update the shared fields StartDate, EndDate,
' SingleDayView, CurrentSection and colBookingStatus, and each one then calls LoadReservations.
' LoadReservations builds an XPO criteria tree from those fields and replaces colReservations,
' which the grid, the dialogs and the report all read. colBookingStatus is created in
' RegisterActions, so RegisterActions must run before the Load handler's first LoadReservations.
Imports DevExpress

Public Class BookingExplorer
    Inherits ApplicationFramework.BaseModule


#Region " Constructors "
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rebuilt by each LoadReservations call, so any reference held from an earlier load stops
    ''' tracking what the grid shows.
    ''' </summary>
    Private colReservations As DevExpress.Xpo.XPCollection
    Private StartDate As Date
    Private EndDate As Date
    ''' <summary>
    ''' Holds a Section, Outlet or Location; LoadReservations matches the exact runtime type to pick
    ''' which booking property it filters on.
    ''' </summary>
    Private CurrentSection As Objects.Mapping.IMappingLocation
    Private SingleDayView As Boolean = True
    ''' <summary>
    ''' Visible statuses keyed by their Oid string. Indexing it with a missing key throws, and the
    ''' handlers use that exception as the test for whether a status is shown.
    ''' </summary>
    Private colBookingStatus As Collection

#End Region ' Constructors

#Region " Private Member Functions "

    ''' <summary>
    ''' Rewrites any Time filter so that it compares only the time of day. A value holding 19:30
    ''' becomes a filter like "[Time] = #7:30:00 PM#", with the text set by the current culture's
    ''' long time format.
    ''' </summary>
    Private Sub GridView1_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.ColumnFilterChanged
        Dim filter As String
        ' When the filter is cleared, Value is Nothing and CType gives Date's default value, but
        ' the empty FilterString then skips the replacement.
        Dim filtervalue As String = CType(GridView1.Columns("Time").FilterInfo.Value, Date).ToLongTimeString
        filter = "[Time] = #" & filtervalue & "#"
        ' The inequality check leaves a filter alone once it already matches the rewritten form,
        ' so the handler does not replace its own filter again.
        If GridView1.Columns("Time").FilterInfo.FilterString > "" And Not GridView1.Columns("Time").FilterInfo.FilterString = filter Then
            GridView1.Columns("Time").FilterInfo = New DevExpress.XtraGrid.Columns.ColumnFilterInfo(DevExpress.XtraGrid.Columns.ColumnFilterType.Custom, filtervalue, filter, filter)
        End If
    End Sub

    Private Sub GridView1_ShowFilterPopupListBox(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.FilterPopupListBoxEventArgs) Handles GridView1.ShowFilterPopupListBox
        ' Each RemoveAt(1) shifts the later items up, so the three calls remove the second, third
        ' and fourth entries of the Time column's filter list.
        If e.Column Is colTime Then
            e.ComboBox.Items.RemoveAt(1)
            e.ComboBox.Items.RemoveAt(1)
            e.ComboBox.Items.RemoveAt(1)
        End If
    End Sub

    Private Sub gridBookings_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBookings.DoubleClick
        Me.Cursor = Cursors.WaitCursor
        Dim hitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        Try
            ' The mouse position is converted to this control's client coordinates, and the hit
            ' test only confirms that the click landed on a data row.
            hitInfo = GridView1.CalcHitInfo(Me.PointToClient(MousePosition))
            If hitInfo.InRow And hitInfo.RowHandle > -1 Then
                ' This opens the first selected row, not hitInfo.RowHandle.
                Dim row As Integer = GridView1.GetSelectedRows(0)
                Dim booking As Objects.Bookings.Booking = CType(GridView1.GetRow(row), Objects.Bookings.Booking)
                Dim dialog As New BookingDialog(booking)
                Dim result As DialogResult = dialog.ShowDialog(Me)
                If result = DialogResult.OK Then
                    Try
                        ' The lookup throws when the edited booking's status is no longer visible,
                        ' and the Catch then drops the booking from the list.
                        Dim rstatus As Objects.Bookings.BookingStatus = CType(colBookingStatus(dialog.Booking.Status.Oid.ToString), Objects.Bookings.BookingStatus)
                        ' A booking deleted in the dialog leaves the list too.
                        If dialog.Booking.IsDeleted Then colReservations.Remove(dialog.Booking)
                    Catch
                        colReservations.Remove(dialog.Booking)
                    End Try
                    ' The list is changed in place rather than reloaded, so the view is told to
                    ' redraw.
                    GridView1.LayoutChanged()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Walks the repository's location, outlet and section collections, matching Oids level by
    ''' level against the booking's own location, outlet and section. It returns the first section
    ''' found, or Nothing if any level has no match.
    ''' </summary>
    Function GetReservationLocation(ByVal val As Objects.Bookings.Booking) As Objects.Mapping.Section
        Dim c, d, e As Integer
        For c = 0 To Repository.LocationCollection.Count - 1
            Dim l As Objects.Mapping.Location = CType(Repository.LocationCollection.Object(c), Objects.Mapping.Location)
            If l.Oid.Equals(val.Location.Oid) Then
                For d = 0 To l.OutletCollection.Count - 1
                    Dim o As Objects.Mapping.Outlet = CType(l.OutletCollection.Object(d), Objects.Mapping.Outlet)
                    If o.Oid.Equals(val.Outlet.Oid) Then
                        For e = 0 To o.SectionCollection.Count - 1
                            Dim s As Objects.Mapping.Section = CType(o.SectionCollection.Object(e), Objects.Mapping.Section)
                            If s.Oid.Equals(val.Section.Oid) Then
                                Return s
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Function


    Private Sub GridView1_GridMenuItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.GridMenuItemClickEventArgs) Handles GridView1.GridMenuItemClick
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Column And e.DXMenuItem.Caption = "Runtime Column Customization" Then
            ShowColumnCustomization()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the grid's built-in column chooser as a small sizable tool window and adds a docked
    ''' hint label at its top.
    ''' </summary>
    Sub ShowColumnCustomization()
        Dim labelDragMessage As New System.Windows.Forms.Label
        labelDragMessage.Dock = DockStyle.Top
        labelDragMessage.Text = "Drag a column header to show or hide that column"
        labelDragMessage.BackColor = SystemColors.ControlDark
        labelDragMessage.TextAlign = ContentAlignment.MiddleLeft
        labelDragMessage.Height = 35
        GridView1.ColumnsCustomization()
        With GridView1.CustomizationForm
            .FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
            .Text = "Column Customization"
            .Size = New Size(200, 200)
            ' Sets the form's bottom-right corner on the grid's bottom-right corner: a 600 by 400
            ' grid and a 200 by 200 form give client point (400, 200), which is then turned into
            ' screen coordinates.
            .Location = gridBookings.PointToScreen(New Point(gridBookings.Width - .Width, gridBookings.Height - .Height))
        End With
        GridView1.CustomizationForm.Controls.Add(labelDragMessage)
    End Sub

    Private Sub tbBtnColumnCustomization_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ShowColumnCustomization()
    End Sub

    ''' <summary>
    ''' Copies the loaded bookings into a DataTable and shows them in a BookingReport. The report
    ''' gets the single date or the date range that matches the current view mode.
    ''' </summary>
    Private Sub DoDailyBookingReport(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Cursor.Current = Cursors.WaitCursor
        Dim T As New DataTable("Report")
        With T.Columns
            .Add("Date", GetType(Date))
            .Add("Section", GetType(String))
            .Add("Time", GetType(Date))
            .Add("Status", GetType(String))
            .Add("Tables", GetType(String))
            .Add("Name", GetType(String))
            .Add("Note", GetType(String))
            .Add("Covers", GetType(String))
            .Add("Telephone", GetType(String))
        End With

        ' Reads colReservations as last loaded, so the report shows the same date range, section
        ' and statuses as the grid, but not the grid's own column filters.
        For Each r As Objects.Bookings.Booking In colReservations
            Dim row As DataRow = T.NewRow
            row("Date") = r.Date
            row("Section") = r.Section.Name
            row("Time") = r.Time
            row("Status") = r.Status
            row("Tables") = r.TableString
            row("Name") = r.Guest.DisplayAs
            row("Note") = r.Note
            row("Covers") = r.Size
            row("Telephone") = r.Guest.DefaultTelephoneString
            T.Rows.Add(row)
        Next
        Dim rpt As New BookingReport
        Dim vw As New ReportViewer

        Dim dv As New DataView(T)
        ' Sorting on the DataView leaves the table order unchanged; the report reads the rows in
        ' date, section, time and name order.
        dv.Sort = "Date, Section, Time, Name"
        rpt.DataSource = dv
        rpt.BookingDate = Me.StartDate
        If SingleDayView Then
            rpt.SingleDayView = True
        Else
            rpt.SingleDayView = False
            rpt.BookingEndDate = Me.EndDate
        End If
        vw.Report = rpt
        vw.Report.Run(False)
        vw.ShowDialog(Me)
        Cursor.Current = Cursors.Default
    End Sub

#End Region ' Private Member Functions

#Region " Protected Member Functions "
    ''' <summary>
    ''' Maps toolbar action keys to handlers. Each booking status gets its own action keyed by its
    ''' Oid, and all of them begin as visible.
    ''' </summary>
    Protected Overrides Sub RegisterActions()
        ' Reservation Toolbar
        MyBase.RegisterActions()
        Me.Actions.AddSupportedAction("BookingNew", AddressOf DoReservationNew)
        Me.Actions.AddSupportedAction("GuestPrint", AddressOf DoDailyBookingReport)
        Me.Actions.AddSupportedAction("LocationChanged", AddressOf DoLocationChanged)
        Me.Actions.AddSupportedAction("BookingDate", AddressOf DoReservationDateChanged)
        Me.Actions.AddSupportedAction("BookingDate2", AddressOf DoReservationDate2Changed)
        Me.Actions.AddSupportedAction("BookingViewMenu")
        ' The end-date editor starts hidden because the module opens in single-day mode.
        Me.Actions("BookingDate2").Hidden = True
        Me.Actions.AddSupportedAction("BookingSingleDayView", AddressOf DoSingleDayView)
        Me.Actions.AddSupportedAction("BookingMultiDayView", AddressOf DoMultiDayView)

        colBookingStatus = New Collection
        For Each bs As Objects.Bookings.BookingStatus In Repository.BookingStatusCollection
            Me.Actions.AddSupportedAction(bs.Oid, AddressOf DoBookingStatusViewChanged)
            colBookingStatus.Add(bs, bs.Oid.ToString)
        Next

    End Sub
#End Region ' Protected Member Functions

#Region " EventHandlers "

    ''' <summary>
    ''' Toggles one status in the visible set: Remove throws when the key is absent, and the Catch
    ''' then adds the status back. The grid is then reloaded with the new status filter.
    ''' </summary>
    Private Sub DoBookingStatusViewChanged(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Dim status As Objects.Bookings.BookingStatus = CType(Repository.BookingStatusCollection.Lookup(key), Objects.Bookings.BookingStatus)
        Try
            colBookingStatus.Remove(status.Oid.ToString)
        Catch ex As Exception
            colBookingStatus.Add(status, status.Oid.ToString)
        End Try
        LoadReservations()
    End Sub

    Private Sub DoSingleDayView(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        SingleDayView = True
        Me.Actions("BookingDate2").Hidden = True
        Me.Actions("BookingDate2").Visible = False
        Me.Actions("BookingDate").Caption = "Date: "
        ' A VisibleIndex of -1 hides the Date column, since every row shares the same date in this
        ' mode.
        gcDate.VisibleIndex = -1
        LoadReservations()
    End Sub

    Private Sub DoMultiDayView(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        SingleDayView = False
        Me.Actions("BookingDate2").Hidden = False
        Me.Actions("BookingDate2").Visible = True
        Me.Actions("BookingDate").Caption = "from: "
        gcDate.VisibleIndex = 0
        LoadReservations()
    End Sub

    ''' <summary>
    ''' Opens an empty BookingDialog and, on OK, adds the new booking to the grid without a full
    ''' reload.
    ''' </summary>
    Private Sub DoReservationNew(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim rDlg As New BookingDialog
            Dim result As DialogResult
            result = rDlg.ShowDialog(Me)
            If result = DialogResult.OK Then
                ' The new booking is only added when its date matches StartDate, whatever the view
                ' mode.
                If rDlg.Booking.Date.Date = Me.StartDate.Date Then
                    ' Check if status of this new entity is included
                    ' in the Visible Status List
                    Dim rstatus As Objects.Bookings.BookingStatus
                    Try
                        ' Throws when the status is not visible. The add is then skipped, so the
                        ' grid never shows a booking that a reload would filter out.
                        rstatus = CType(colBookingStatus(rDlg.Booking.Status.Oid.ToString), Objects.Bookings.BookingStatus)
                        colReservations.Add(rDlg.Booking)
                        gridBookings.RefreshDataSource()
                    Catch
                        ' dont do anything
                    End Try

                End If
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DoReservationDateChanged(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        ' The sender is the toolbar's date editor, and its value becomes the single date or the
        ' range start.
        Me.StartDate = CType(CType(sender, DevExpress.XtraBars.BarEditItem).EditValue, Date)
        LoadReservations()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DoReservationDate2Changed(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Me.EndDate = CType(CType(sender, DevExpress.XtraBars.BarEditItem).EditValue, Date)
        LoadReservations()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DoPrint(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Cursor.Current = Cursors.WaitCursor
        PrintableComponentLink1.CreateDocument(Me.PrintingSystem1)
        PrintableComponentLink1.ShowPreviewDialog(Me)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds colReservations from four AND-joined parts. These are the date criterion, a type
    ''' criterion (Booking or Hold), an optional location criterion and an OR over every visible
    ''' status. The results are sorted by time ascending.
    ''' </summary>
    Private Sub LoadReservations()
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim sf As Xpo.BinaryOperator
            Dim lf, rf As Xpo.GroupOperator
            Dim xf As Xpo.CriteriaOperator
            If Me.SingleDayView Then
                xf = New Xpo.BinaryOperator("Date", Me.StartDate)
            Else
                ' Both range ends are inclusive, so a start of Monday and an end of Wednesday
                ' takes in bookings on all three days.
                Dim rf2 As New Xpo.BinaryOperator("Date", Me.StartDate, Xpo.BinaryOperatorType.GreaterOrEqual)
                Dim lf2 As New Xpo.BinaryOperator("Date", Me.EndDate, Xpo.BinaryOperatorType.LessOrEqual)
                xf = New Xpo.GroupOperator(Xpo.GroupOperatorType.And, New Xpo.BinaryOperator() {rf2, lf2})
            End If

            Dim resFilter As New Xpo.BinaryOperator("Type", Objects.Bookings.Booking.BookingType.Booking)
            Dim appFilter As New Xpo.BinaryOperator("Type", Objects.Bookings.Booking.BookingType.Hold)
            Dim tf As New Xpo.GroupOperator(Xpo.GroupOperatorType.Or, New Xpo.BinaryOperator() {resFilter, appFilter})
            ' sf stays Nothing when no location is chosen or its runtime type is none of the three
            ' checked, and the location condition is then left out.
            If Me.CurrentSection Is Nothing Then
                sf = Nothing
            ElseIf Me.CurrentSection.GetType Is GetType(Objects.Mapping.Section) Then
                sf = New Xpo.BinaryOperator("Section", Me.CurrentSection)
            ElseIf Me.CurrentSection.GetType Is GetType(Objects.Mapping.Outlet) Then
                sf = New Xpo.BinaryOperator("Outlet", Me.CurrentSection)
            ElseIf Me.CurrentSection.GetType Is GetType(Objects.Mapping.Location) Then
                sf = New Xpo.BinaryOperator("Location", Me.CurrentSection)
            End If
            Dim af As New Xpo.GroupOperator
            af.OperatorType = Xpo.GroupOperatorType.Or
            For Each bs As Objects.Bookings.BookingStatus In Me.colBookingStatus
                Dim [of] As New Xpo.BinaryOperator("Status", bs)
                af.Operands.Add([of])
            Next
            If sf Is Nothing Then
                lf = New Xpo.GroupOperator(Xpo.GroupOperatorType.And, New Xpo.CriteriaOperator() {xf, tf, af})
                colReservations = New Xpo.XPCollection(GetType(Objects.Bookings.Booking), lf, New Xpo.SortProperty() {New Xpo.SortProperty("Time", DevExpress.Xpo.SortingDirection.Ascending)})

            Else
                rf = New Xpo.GroupOperator(Xpo.GroupOperatorType.And, New Xpo.CriteriaOperator() {xf, tf, sf, af})
                colReservations = New Xpo.XPCollection(GetType(Objects.Bookings.Booking), rf, New Xpo.SortProperty() {New Xpo.SortProperty("Time", DevExpress.Xpo.SortingDirection.Ascending)})
            End If
            ' The grid is bound through an XPO adapter over the new collection rather than to the
            ' collection itself.
            Dim xpoDataAdapter As New DevExpress.Xpo.XtraData.XpoXtraDataAdapter(Me.colReservations)
            Me.gridBookings.DataSource = xpoDataAdapter
        Catch ex As Exception
            ' Errors are wrapped and passed up to the calling action handler.
            Throw New Exception("Error in Display Reservations", ex)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DoLocationChanged(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Try
            ' The editor's value is taken as the new filter target; a value that is not an
            ' IMappingLocation throws here and is shown in the message box.
            Me.CurrentSection = CType(CType(sender, DevExpress.XtraBars.BarEditItem).EditValue, Objects.Mapping.IMappingLocation)
            LoadReservations()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    Private Sub tbBtnPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        PrintableComponentLink1.CreateDocument()
        PrintableComponentLink1.ShowPreview()
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Draws the printed grid's page header: a bold centered title, a date and time stamp, and a
    ''' far-aligned page counter.
    ''' </summary>
    Private Sub PrintableComponentLink1_CreatePageHeaderArea(ByVal sender As Object, ByVal e As DevExpress.XtraPrinting.CreateAreaEventArgs)
        Dim graph As DevExpress.XtraPrinting.BrickGraphics = e.Graph
        Dim info As DevExpress.XtraPrinting.PageInfoBrick
        Dim brickRect As System.Drawing.RectangleF
        Dim label As String
        label = "Reservation Report for " & Me.StartDate.ToLongDateString
        ' Any non-empty row filter compares greater than String.Empty, so the active grid filter
        ' text is added to the title.
        If GridView1.RowFilter > String.Empty Then
            label &= ": " & GridView1.RowFilter
        End If
        graph.Modifier = DevExpress.XtraPrinting.BrickModifier.Detail
        brickRect = RectangleF.Empty

        graph.BackColor = Color.Transparent
        graph.Font = New Font(graph.DefaultFont, FontStyle.Bold)

        ' PageInfo.None prints the label text as given, and the empty rectangle lets the brick
        ' graphics place it.
        info = graph.DrawPageInfo(DevExpress.XtraPrinting.PageInfo.None, label, Color.Black, brickRect, DevExpress.XtraPrinting.BorderSide.None)
        info.Alignment = DevExpress.XtraPrinting.BrickAlignment.Center

        graph.Font = New Font(graph.DefaultFont, FontStyle.Regular)
        ' The "F" format prints the full date and time when the document is created.
        info = graph.DrawPageInfo(DevExpress.XtraPrinting.PageInfo.DateTime, "F", Color.Black, brickRect, DevExpress.XtraPrinting.BorderSide.None)

        info = graph.DrawPageInfo(DevExpress.XtraPrinting.PageInfo.NumberOfTotal, "Page {0} of {1}", Color.Black, brickRect, DevExpress.XtraPrinting.BorderSide.None)
        info.Alignment = DevExpress.XtraPrinting.BrickAlignment.Far

    End Sub

    Private Sub tbBtnNewGuest_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim p As New Guests.Forms.Profile
        p.ShowDialog(Me)
    End Sub

    Private Sub ReservationExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Express license turns off user filtering and grouping and hides the group panel.
        If MainForm.License.Type = "Express" Then
            GridView1.OptionsCustomization.AllowFilter = False
            GridView1.OptionsCustomization.AllowGroup = False
            GridView1.OptionsView.ShowGroupPanel = False
        End If
        ' Both ends of the range start at today, so switching to multi-day view shows a one-day
        ' range until the end date is changed.
        Me.StartDate = Now.Date
        Me.EndDate = Now.Date

        For Each s As Objects.Bookings.BookingStatus In Repository.BookingStatusCollection
            Me.RepositoryItemComboBox1.Items.Add(s)
        Next
        ' The module is shown before the first load, so the form appears before the query runs.
        Me.Show()
        LoadReservations()

    End Sub

#End Region ' EventHandlers

End Class
