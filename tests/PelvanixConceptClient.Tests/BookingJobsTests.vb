''' <summary>
''' The booking jobs as a user runs them behind the licence check: the Booking Explorer with the
''' shell's commands, the booking dialog, the daily report, on what MainForm_Load seeds (the
''' booking statuses and the sample venue: Dining Room, tables 10, 11 and 12, open 9:00-21:00).
''' Each test books its own days.
''' </summary>
Public Class BookingJobsTests

    ''' <summary>
    ''' Set by the first constructor only; the test framework builds a new instance for every test,
    ''' so this shared field doubles as the flag that the one-time setup has run.
    ''' </summary>
    Private Shared info As ModuleInfo
    ''' <summary>
    ''' Fills the 1000 by 600 form shown during setup; Explorer shows the booking module inside it.
    ''' </summary>
    Private Shared panel As MyPanel
    ''' <summary>
    ''' First section of the first outlet of the location named Main Location; Book and FindTable
    ''' use it by default.
    ''' </summary>
    Private Shared section As Section
    ''' <summary>
    ''' The one saved guest that Book attaches to every booking and that PickGuest looks up by Oid
    ''' in the dialog.
    ''' </summary>
    Private Shared guest As Guest
    ''' <summary>
    ''' Exception thrown by an action that WhenShown ran inside a dialog; Rethrow raises it on the
    ''' test's side.
    ''' </summary>
    Private Shared failure As Exception

    ''' <summary>
    ''' Client.Start runs for every test, while everything after the guard runs only for the first
    ''' one.
    ''' </summary>
    Public Sub New()
        Client.Start()
        If info IsNot Nothing Then Return
        ' Builds the shell without running its constructor, so no main window is created, only to
        ' call CheckForFiles on it before the loops read the Repository collections.
        Dim shell As MainForm = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(MainForm)), MainForm)
        ' The instance never went through its constructor, so the garbage collector is kept from
        ' running its finalizer on it.
        GC.SuppressFinalize(shell)
        shell.CheckForFiles()
        ' If no location has this name, section stays Nothing and every test that uses it fails;
        ' if several have it, the last one wins.
        For Each l As Location In Repository.LocationCollection
            If l.Name = "Main Location" Then section = CType(CType(l.OutletCollection(0), Outlet).SectionCollection(0), Section)
        Next
        guest = New Guest
        guest.FirstName = "Ada"
        guest.LastName = "Booker"
        guest.DisplayAs = "Booker, Ada"
        ' Saved, and also added to Repository.GuestCollection, so both the database and that
        ' collection hold the test's guest.
        guest.Save()
        Repository.GuestCollection.Add(guest)
        ' The shell's booking commands and one check button per status, as MainForm registers them.
        For Each key As String In New String() {"BookingNew", "GuestPrint", "BookingDate", "BookingDate2", "LocationChanged", "BookingViewMenu", "BookingSingleDayView", "BookingMultiDayView"}
            ' SetEdit casts the date and location items to BarEditItem to set EditValue, while
            ' Command only performs the action, so those keys get edit items and the rest get
            ' plain buttons.
            Dim item As BarItem = If(key.StartsWith("BookingDate") OrElse key = "LocationChanged", CType(New BarEditItem, BarItem), New BarButtonItem)
            ' Indexing a new Actions by an unknown key gives Nothing; a key that is already
            ' registered keeps its item.
            If (New Actions)(key) Is Nothing Then Actions.RegisterAction(key, New BarItemAction(item))
        Next
        For Each status As BookingStatus In Repository.BookingStatusCollection
            Dim b As New BarButtonItem
            b.ButtonStyle = BarButtonStyle.Check
            ' Every status starts pressed, so bookings of all statuses are listed until a test
            ' performs a status's command, which is keyed by its Oid.
            b.Down = True
            Actions.RegisterAction(status.Oid, New BarItemAction(b))
        Next
        ' Registers the explorer under its own name; the next line fetches that entry, which
        ' Explorer shows in the panel.
        ModuleInfoCollection.Add("Booking Explorer (booking jobs)", GetType(BookingExplorer))
        info = ModuleInfoCollection.Instance("Booking Explorer (booking jobs)")
        Dim form As New Form
        form.Size = New Size(1000, 600)
        panel = New MyPanel
        panel.Dock = DockStyle.Fill
        form.Controls.Add(panel)
        ' Shown so the panel and the explorer in it get real handles and a laid-out grid for the
        ' hit tests in DoubleClickRow and the Status cell test.
        form.Show()
    End Sub

#Region " The user's means "

    Private Shared Function Explorer() As BookingExplorer
        ' Shows the module in the panel, then pumps pending messages so work queued by showing it
        ' runs before the test touches the grid.
        ModuleInfoCollection.ShowModule(info, panel)
        Application.DoEvents()
        Return CType(info.Module, BookingExplorer)
    End Function

    ''' <summary>
    ''' The shell command of that key, as its toolbar item raises it.
    ''' </summary>
    Private Shared Sub Command(ByVal key As Object)
        Dim action As BarItemAction = CType((New Actions)(key), BarItemAction)
        ' Performs the action with its item as sender, as a toolbar click would; a command that
        ' opens a modal dialog returns only after the dialog closes.
        Actions.PerformAction(action, action.Item, EventArgs.Empty)
        ' Raises any failure of a WhenShown action inside that dialog, so the test fails instead
        ' of passing silently.
        Rethrow()
    End Sub

    Private Shared Sub SetEdit(ByVal key As String, ByVal value As Object)
        ' Callers read Rows right after this, relying on the explorer to refresh its list as soon
        ' as the item's EditValue changes.
        CType(CType((New Actions)(key), BarItemAction).Item, BarEditItem).EditValue = value
    End Sub

    Private Shared Function Rows(ByVal ex As BookingExplorer) As List(Of Booking)
        Dim list As New List(Of Booking)
        ' Copies the grid's DataSource in its own order, which is the order the ordering
        ' assertions compare.
        For Each b As Booking In CType(ex.gridBookings.DataSource, IList)
            list.Add(b)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Runs act on the first visible form that fits, from inside the modal loop that shows it.
    ''' </summary>
    Private Shared Sub WhenShown(ByVal fits As Func(Of Form, Boolean), ByVal act As System.Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread even inside a modal dialog's or message
        ' box's message loop, so act runs while the caller is still blocked in the call that
        ' showed the form; arm this before that call.
        Dim timer As New System.Windows.Forms.Timer
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible AndAlso fits(f) Then
                                           ' Stopped before act, so a second modal loop that act
                                           ' starts, such as Answer's message box, cannot re-enter
                                           ' this handler and act runs at most once.
                                           timer.Stop()
                                           Try
                                               act(f)
                                           Catch ex As Exception
                                               ' The failure is kept for Rethrow and the form is
                                               ' closed, so the modal loop ends and the blocked
                                               ' caller returns instead of hanging.
                                               failure = ex
                                               f.Close()
                                           End Try
                                           ' Only the first visible form that fits is handled.
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Private Shared Sub Rethrow()
        ' Cleared before the throw, so each failure is raised once, wrapped with the dialog's
        ' exception as the inner one, and does not carry into the next test.
        Dim ex As Exception = failure
        failure = Nothing
        If ex IsNot Nothing Then Throw New Exception("in a dialog", ex)
    End Sub

    ''' <summary>
    ''' Answers the next message box with its button of that text; returns the box's caption.
    ''' </summary>
    Private Shared Function Answer(ByVal button As String) As Func(Of String)
        Dim caption As String = Nothing
        ' The box is matched by type name and its caption read inside its loop; button texts are
        ' compared with mnemonic ampersands removed, so "&OK" matches "OK".
        WhenShown(Function(f) f.GetType.Name = "MessageBoxForm", Sub(f)
                                                                    caption = f.Text
                                                                    For Each c As Control In f.Controls
                                                                        If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = button Then CType(c, Button).PerformClick()
                                                                    Next
                                                                End Sub)
        ' Returns a getter, because the caption is only filled once the box appears; call it after
        ' the action that shows the box.
        Return Function() caption
    End Function

    Private Shared Sub Tool(ByVal f As Control, ByVal key As String)
        ' Searches the control tree depth first for a ToolStrip item whose Tag is the toolbar tool
        ' with that key, and clicks it.
        For Each c As Control In f.Controls
            Dim strip As ToolStrip = TryCast(c, ToolStrip)
            If strip IsNot Nothing Then
                For Each item As ToolStripItem In strip.Items
                    Dim tool As Infragistics.Win.UltraWinToolbars.ToolBase = TryCast(item.Tag, Infragistics.Win.UltraWinToolbars.ToolBase)
                    If tool IsNot Nothing AndAlso tool.Key = key Then item.PerformClick() : Return
                Next
            End If
            Tool(c, key)
        Next
    End Sub

    Private Shared Sub DoubleClick(ByVal c As Control)
        ' Calls the protected OnDoubleClick through reflection, which raises the DoubleClick event
        ' with empty arguments and no mouse position of its own.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Double-clicks the explorer's row of that booking, with the mouse on its Section cell.
    ''' </summary>
    Private Shared Sub DoubleClickRow(ByVal ex As BookingExplorer, ByVal b As Booking)
        ' The row handle is taken as the booking's index in the data source.
        Dim handle As Integer = Rows(ex).IndexOf(b)
        ex.GridView1.FocusedRowHandle = handle
        ' Scans down the grid at x 350, a pixel at a time, for the first y whose hit test lands in
        ' that row, then puts the real cursor 2 pixels lower; a row first hit at y 40 puts it at
        ' grid point (350, 42).
        For y As Integer = 0 To ex.gridBookings.Height
            Dim hit As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = ex.GridView1.CalcHitInfo(New Point(350, y))
            If hit.InRow AndAlso hit.RowHandle = handle Then
                Cursor.Position = ex.gridBookings.PointToScreen(New Point(350, y + 2))
                Exit For
            End If
        Next
        ' The double click carries no coordinates, so the cursor placed above is what marks the
        ' row.
        DoubleClick(ex.gridBookings)
        Rethrow()
    End Sub

    Private Shared Sub PickSection(ByVal dlg As BookingDialog, ByVal s As Section)
        ' The popup is opened first so its LocationBrowser is in place before the section is
        ' selected in its tree.
        dlg.popupLocation.ShowPopup()
        Dim browser As LocationBrowser = CType(dlg.popupLocation.Properties.PopupControl, LocationBrowser)
        browser.SelectSection(s)
        ' The double click on the tree commits the selected section, as a user's would.
        DoubleClick(browser.TreeView1)
    End Sub

    Private Shared Sub PickGuest(ByVal dlg As BookingDialog, ByVal g As Guest)
        dlg.popupGuests.ShowPopup()
        ' Focuses the grid row whose gcOid value equals the guest's Oid, searching from row 0,
        ' then double-clicks the grid to take that row.
        dlg.GridView1.FocusedRowHandle = dlg.GridView1.LocateByValue(0, dlg.gcOid, g.Oid)
        DoubleClick(dlg.gridGuests)
    End Sub

    Private Shared Sub PickTime(ByVal dlg As BookingDialog, ByVal time As TimeSpan)
        ' Selects the item with exactly that time and leaves the selection unchanged when none
        ' matches; the items depend on section and date, so callers pick those first.
        For Each item As TimeComboItem In dlg.cmbTime.Properties.Items
            If item.Time = time Then dlg.cmbTime.SelectedItem = item
        Next
    End Sub

    Private Shared Function TableNode(ByVal dlg As BookingDialog, ByVal name As String) As Infragistics.Win.UltraWinTree.UltraTreeNode
        ' Searches only the top-level nodes, each of whose Tag must be a Table; an unknown name
        ' gives Nothing.
        For Each node As Infragistics.Win.UltraWinTree.UltraTreeNode In dlg.UltraTree1.Nodes
            If CType(node.Tag, Table).Name = name Then Return node
        Next
        Return Nothing
    End Function

    Private Shared Function FindTable(ByVal name As String) As Table
        ' Looks only in the shared section; an unknown name gives Nothing.
        For Each t As Table In section.TableCollection
            If t.Name = name Then Return t
        Next
        Return Nothing
    End Function

    Private Shared Function Status(ByVal description As String) As BookingStatus
        ' Matches the description among the statuses in the repository; Nothing if none has it.
        For Each s As BookingStatus In Repository.BookingStatusCollection
            If s.Description = description Then Return s
        Next
        Return Nothing
    End Function

    Private Shared Function Book(ByVal day As Date, ByVal time As TimeSpan, ByVal state As String, Optional ByVal s As Section = Nothing, Optional ByVal tableName As String = Nothing) As Booking
        ' Builds and saves a booking directly, without the dialog, taking outlet and location from
        ' the section's parents.
        Dim b As New Booking
        b.Type = Booking.BookingType.Booking
        b.Guest = guest
        ' Nothing means the shared Dining Room section.
        b.Section = If(s, section)
        b.Outlet = b.Section.ParentOutlet
        b.Location = b.Outlet.ParentLocation
        b.Date = day
        ' The time carries the date too: 3 March 2031 plus 20:00 gives 3 March 2031 20:00.
        b.Time = day.Add(time)
        b.TurnMinutes = 90
        b.Size = 2
        b.Status = Status(state)
        If tableName IsNot Nothing Then b.Tables.Add(FindTable(tableName))
        b.Save()
        Return b
    End Function

    Private Shared Function Stored(ByVal b As Booking) As Booking
        ' A separate session with the same connection string has its own object cache, so the
        ' booking is read again from the database and shows what was really stored.
        Dim fresh As New Session
        fresh.ConnectionString = Session.DefaultSession.ConnectionString
        Return CType(fresh.GetObjectByKey(GetType(Booking), b.Oid), Booking)
    End Function

    ''' <summary>
    ''' A closing holiday of the test's section on the given day, stored.
    ''' </summary>
    Private Shared Function ClosingHoliday(ByVal name As String, ByVal day As Date) As HolidaySchedule
        ' Attached to the section itself rather than the outlet; callers remove and delete it
        ' afterwards, because all tests share the database.
        Dim holiday As New HolidaySchedule
        holiday.Name = name
        holiday.Date = day
        holiday.IsOpen = False
        section.HolidaySchedule.Add(holiday)
        holiday.Save()
        Return holiday
    End Function

    Private Shared Function OneDay(ByVal ex As BookingExplorer, ByVal day As Date) As List(Of Booking)
        ' The view is switched before the date is set, so the date applies to the single-day list.
        Command("BookingSingleDayView")
        SetEdit("BookingDate", day)
        Return Rows(ex)
    End Function

#End Region

#Region " Jobs "

    ''' <summary>
    ''' Bookings at 20:00 and 18:00 on the day and one on the next day: only the day's two are
    ''' listed, earliest first, whatever their status.
    ''' </summary>
    <Fact()> Public Sub ExplorerListsTheDaysBookingsOfVisibleStatuses()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 3, 3)
        Dim late As Booking = Book(day, New TimeSpan(20, 0, 0), "Booked")
        Dim early As Booking = Book(day, New TimeSpan(18, 0, 0), "Seated")
        Book(day.AddDays(1), New TimeSpan(18, 0, 0), "Booked")
        Assert.Equal(New Booking() {early, late}, OneDay(ex, day).ToArray)
    End Sub

    <Fact()> Public Sub MultiDayViewListsTheRange()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 3, 10)
        ' Bookings one day before and one day after the range sit just outside it on each side.
        Book(day.AddDays(-1), New TimeSpan(19, 0, 0), "Booked")
        Dim first As Booking = Book(day, New TimeSpan(19, 0, 0), "Booked")
        Dim last As Booking = Book(day.AddDays(2), New TimeSpan(19, 0, 0), "Booked")
        Book(day.AddDays(3), New TimeSpan(19, 0, 0), "Booked")
        OneDay(ex, day)
        ' From the single-day view of day, the multi-day view ending at day+2 lists day and day+2
        ' inclusive and shows the date column; going back to single-day keeps only day.
        Command("BookingMultiDayView")
        SetEdit("BookingDate2", day.AddDays(2))
        Assert.Equal(New Booking() {first, last}, Rows(ex).ToArray)
        Assert.True(ex.gcDate.VisibleIndex >= 0)
        Command("BookingSingleDayView")
        Assert.Equal(New Booking() {first}, Rows(ex).ToArray)
    End Sub

    <Fact()> Public Sub LocationPickerFiltersByItsLevel()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 3, 17)
        ' A second venue, saved from the top down, whose section gets a booking at the same day
        ' and time as one in Dining Room.
        Dim other As New Location("Harbour")
        Dim otherOutlet As New Outlet("Harbour Bar")
        other.OutletCollection.Add(otherOutlet)
        Dim otherSection As New Section("Deck")
        otherOutlet.SectionCollection.Add(otherSection)
        other.Save()
        otherOutlet.Save()
        otherSection.Save()
        Dim here As Booking = Book(day, New TimeSpan(19, 0, 0), "Booked")
        Dim there As Booking = Book(day, New TimeSpan(19, 0, 0), "Booked", otherSection)
        OneDay(ex, day)
        ' LocationChanged takes a section, an outlet or a location, and each one limits the list
        ' to the bookings below that node.
        SetEdit("LocationChanged", section)
        Assert.Equal(New Booking() {here}, Rows(ex).ToArray)
        SetEdit("LocationChanged", otherOutlet)
        Assert.Equal(New Booking() {there}, Rows(ex).ToArray)
        SetEdit("LocationChanged", section.ParentOutlet.ParentLocation)
        Assert.Equal(New Booking() {here}, Rows(ex).ToArray)
        SetEdit("LocationChanged", other)
        Assert.Equal(New Booking() {there}, Rows(ex).ToArray)
        ' Puts the picker back on the Dining Room outlet, then deletes the booking and the second
        ' venue, children before parents.
        SetEdit("LocationChanged", section.ParentOutlet)
        there.Delete()
        otherSection.Delete()
        otherOutlet.Delete()
        other.Delete()
    End Sub

    <Fact()> Public Sub BookingTypeButtonsHideAndShowAStatus()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 3, 24)
        Dim booked As Booking = Book(day, New TimeSpan(19, 0, 0), "Booked")
        Dim cancelled As Booking = Book(day, New TimeSpan(20, 0, 0), "Cancelled")
        ' Performing the Cancelled status's command once hides its bookings; performing it again
        ' shows them again.
        Assert.Equal(New Booking() {booked, cancelled}, OneDay(ex, day).ToArray)
        Command(Status("Cancelled").Oid)
        Assert.Equal(New Booking() {booked}, Rows(ex).ToArray)
        Command(Status("Cancelled").Oid)
        Assert.Equal(New Booking() {booked, cancelled}, Rows(ex).ToArray)
    End Sub

    <Fact()> Public Sub NewBookingIsStoredAndListed()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 4, 7)
        OneDay(ex, day)
        ' Armed before BookingNew, which blocks while the dialog is modal; the action picks guest
        ' and section before date and time, fills the rest and saves.
        WhenShown(Function(f) TypeOf f Is BookingDialog, Sub(f)
                                                              Dim dlg As BookingDialog = CType(f, BookingDialog)
                                                              PickGuest(dlg, guest)
                                                              PickSection(dlg, section)
                                                              dlg.DateEdit1.DateTime = day
                                                              PickTime(dlg, New TimeSpan(19, 0, 0))
                                                              TableNode(dlg, "10").CheckedState = CheckState.Checked
                                                              dlg.spinGuests.Value = 4
                                                              dlg.txtNote.Text = "Window table"
                                                              dlg.cmbStatus.SelectedItem = Status("Confirmed")
                                                              dlg.txtUserField1.Text = "Birthday"
                                                              Tool(dlg, "Save")
                                                          End Sub)
        Command("BookingNew")
        ' Exactly one booking must be listed, and it must hold the same guest instance the test
        ' saved.
        Dim b As Booking = Assert.Single(Rows(ex))
        Assert.Same(guest, b.Guest)
        Dim s As Booking = Stored(b)
        ' Compares the stored record: the time is day plus 19 hours, the table list reads 10, and
        ' TakenBy is the current user name.
        Assert.Equal(New Object() {day.AddHours(19), 4, "Window table", "Confirmed", "10", "Birthday", section.Oid, Environment.UserName}, _
            New Object() {s.Time, s.Size, s.Note, s.Status.Description, s.TableString, s.UserField1, s.Section.Oid, s.TakenBy})
    End Sub

    <Fact()> Public Sub DoubleClickEditsTheBooking()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 4, 14)
        Dim b As Booking = Book(day, New TimeSpan(19, 0, 0), "Booked", Nothing, "11")
        OneDay(ex, day)
        Dim shown As String = Nothing
        ' Reads what the dialog shows before anything is changed; the time appears in the current
        ' culture's short time format.
        WhenShown(Function(f) TypeOf f Is BookingDialog, Sub(f)
                                                              Dim dlg As BookingDialog = CType(f, BookingDialog)
                                                              shown = String.Join("|", dlg.popupGuests.Text, dlg.popupLocation.Text, dlg.cmbTime.Text, dlg.cmbTables.Text, dlg.cmbStatus.Text)
                                                              dlg.cmbStatus.SelectedItem = Status("Arrived")
                                                              Tool(dlg, "Save")
                                                          End Sub)
        DoubleClickRow(ex, b)
        Assert.Equal("Booker, Ada|Dining Room|" & CDate("19:00").ToShortTimeString & "|11|Booked", shown)
        Assert.Equal("Arrived", Stored(b).Status.Description)
        ' Arrived stays listed because every status button is still down.
        Assert.Equal(New Booking() {b}, Rows(ex).ToArray)
    End Sub

    <Fact()> Public Sub DeleteBookingRemovesItFromTheListAndTheDatabase()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 4, 21)
        Dim b As Booking = Book(day, New TimeSpan(19, 0, 0), "Booked")
        OneDay(ex, day)
        Dim caption As Func(Of String) = Nothing
        ' The confirmation is armed from inside the dialog, because DeleteBooking shows it in a
        ' second modal loop; this timer is already stopped, so Answer's own timer handles the box.
        WhenShown(Function(f) TypeOf f Is BookingDialog, Sub(f)
                                                              caption = Answer("OK")
                                                              Tool(f, "DeleteBooking")
                                                          End Sub)
        DoubleClickRow(ex, b)
        ' Read only now, after the box has been answered.
        Assert.Equal("Confirm Booking Delete", caption())
        Assert.Empty(Rows(ex))
        ' After deletion, the record can still be loaded from the database and reports itself
        ' deleted.
        Assert.True(Stored(b).IsDeleted)
    End Sub

    <Fact()> Public Sub StatusChosenInTheGridIsStored()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 6, 9)
        Dim b As Booking = Book(day, New TimeSpan(19, 0, 0), "Booked")
        OneDay(ex, day)
        ' A click on the focused row's Status cell opens its combo, as the user's second click does.
        ex.GridView1.FocusedRowHandle = 0
        Dim y As Integer = 0
        ' Finds the first pixel line inside a grid row at x 350, then the first x on that line
        ' that lies in the Status column.
        While Not ex.GridView1.CalcHitInfo(New Point(350, y)).InRow
            y += 1
        End While
        Dim x As Integer = 0
        While ex.GridView1.CalcHitInfo(New Point(x, y)).Column IsNot ex.gcStatus
            x += 1
        End While
        ' Sends a left-button mouse down 2 pixels inside that cell through the protected
        ' OnMouseDown.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ex.gridBookings, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x + 2, y + 2, 0)})
        Dim combo As DevExpress.XtraEditors.ComboBoxEdit = Nothing
        ' Pumps messages for up to 5 seconds until the in-place ComboBoxEdit appears among the
        ' grid's child controls.
        Dim until As Date = Now.AddSeconds(5)
        While combo Is Nothing AndAlso Now < until
            Application.DoEvents()
            For Each c As Control In ex.gridBookings.Controls
                If TypeOf c Is DevExpress.XtraEditors.ComboBoxEdit Then combo = CType(c, DevExpress.XtraEditors.ComboBoxEdit)
            Next
        End While
        ' Choosing an item in the grid's editor is enough for the change to reach the database.
        combo.SelectedItem = Status("Seated")
        Assert.Equal("Seated", Stored(b).Status.Description)
    End Sub

    <Fact()> Public Sub HoldIsStoredWithoutGuestOrStatus()
        Dim day As New Date(2031, 4, 28)
        ' Shown without a modal loop, so the test drives the dialog directly and reads its Booking
        ' before closing it.
        Dim dlg As New BookingDialog
        dlg.Show()
        PickGuest(dlg, guest)
        ' Hold is chosen after a guest was picked; the stored hold must still have neither a guest
        ' nor a status.
        Tool(dlg, "Hold")
        PickSection(dlg, section)
        dlg.DateEdit1.DateTime = day
        PickTime(dlg, New TimeSpan(12, 0, 0))
        TableNode(dlg, "12").CheckedState = CheckState.Checked
        Tool(dlg, "Save")
        Dim s As Booking = Stored(dlg.Booking)
        dlg.Close()
        Assert.Equal(Booking.BookingType.Hold, s.Type)
        Assert.Null(s.Guest)
        Assert.Null(s.Status)
        Assert.Equal("12", s.TableString)
    End Sub

    <Fact()> Public Sub PrintShowsTheDailyReportOfTheListedBookings()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 5, 5)
        Book(day, New TimeSpan(19, 0, 0), "Booked", Nothing, "10")
        OneDay(ex, day)
        Dim report As BookingReport = Nothing
        Dim pages As Integer
        ' GuestPrint opens the report viewer; the page count is read while the viewer is still
        ' open.
        WhenShown(Function(f) TypeOf f Is ReportViewer, Sub(f)
                                                             report = CType(CType(f, ReportViewer).Report, BookingReport)
                                                             pages = report.Document.Pages.Count
                                                             f.Close()
                                                         End Sub)
        Command("GuestPrint")
        Assert.Equal(1, pages)
        ' In the single-day view the date group header is hidden; the data is a DataView whose
        ' Covers column holds the size as the text 2.
        Assert.False(report.Sections("GroupHeader1").Visible)
        Dim row As DataRowView = CType(report.DataSource, DataView)(0)
        Assert.Equal(New Object() {"Booker, Ada", "Dining Room", "Booked", "10", "2"}, _
            New Object() {row("Name"), row("Section"), row("Status"), row("Tables"), row("Covers")})
    End Sub

    <Fact()> Public Sub RuntimeColumnCustomizationOpensTheColumnChooser()
        Dim ex As BookingExplorer = Explorer()
        ' Takes the grid's own localized caption for the Column Customization item, so the menu
        ' click matches the item the grid knows.
        Dim caption As String = DevExpress.XtraGrid.Localization.GridLocalizer.Active.GetLocalizedString(DevExpress.XtraGrid.Localization.GridStringId.MenuColumnColumnCustomization)
        ' Raises that column-menu item for colTime as if chosen from the header menu; the explorer
        ' must then open the customization form.
        ex.GridView1.InvokeMenuItemClick(New DevExpress.XtraGrid.Views.Grid.GridMenuItemClickEventArgs(ex.colTime, Nothing, Nothing, DevExpress.Data.SummaryItemType.None, "", DevExpress.XtraGrid.Views.Grid.GridMenuType.Column, New MenuItem(caption)))
        Assert.True(ex.GridView1.CustomizationForm.Visible)
        Assert.Equal("Column Customization", ex.GridView1.CustomizationForm.Text)
        ' Closed so the form does not stay open for the following tests.
        ex.GridView1.CustomizationForm.Close()
    End Sub

    <Fact()> Public Sub TimeFilterBecomesAnExactTime()
        Dim ex As BookingExplorer = Explorer()
        ' Booked for today, unlike the other tests' reserved days, so both bookings are deleted at
        ' the end.
        Dim seven As Booking = Book(Date.Today, New TimeSpan(19, 0, 0), "Booked")
        Dim eight As Booking = Book(Date.Today, New TimeSpan(20, 0, 0), "Booked")
        OneDay(ex, Date.Today)
        ' Sets a value filter written with a full invariant date and time; the explorer must
        ' rewrite it into a time-only comparison in the current culture's long time format.
        ex.colTime.FilterInfo = New DevExpress.XtraGrid.Columns.ColumnFilterInfo(DevExpress.XtraGrid.Columns.ColumnFilterType.Value, seven.Time, "[Time] = #" & seven.Time.ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#", "")
        ' The filter string and the rows are read before ClearFilter removes the filter.
        Dim rewritten As String = ex.colTime.FilterInfo.FilterString
        Dim listed As List(Of Booking) = Rows(ex)
        ex.colTime.ClearFilter()
        Assert.Equal("[Time] = #" & seven.Time.ToLongTimeString & "#", rewritten)
        Assert.Contains(seven, listed)
        Assert.DoesNotContain(eight, listed)
        seven.Delete()
        eight.Delete()
    End Sub

    <Fact()> Public Sub NewGuestFromTheBookingTakesTheSearchText()
        Dim dlg As New BookingDialog
        dlg.Show()
        ' Searches guests by member number; asking for a new guest must open the profile with the
        ' search text in its member number box.
        dlg.cmbGuestSearchIn.SelectedItem = "Member #"
        dlg.txtGuestSearch.Text = "M4711"
        Dim number As String = Nothing
        WhenShown(Function(f) TypeOf f Is Guests.Forms.Profile, Sub(f)
                                                                     number = CType(f, Guests.Forms.Profile).txtMemberNumber.Text
                                                                     ' Setting DialogResult closes the modal profile
                                                                     ' form, so the NewGuest click returns.
                                                                     f.DialogResult = DialogResult.Cancel
                                                                 End Sub)
        Tool(dlg, "NewGuest")
        dlg.Close()
        Rethrow()
        Assert.Equal("M4711", number)
    End Sub

#End Region

#Region " Rules "

    ''' <summary>
    ''' A booking at 19:00 for 90 minutes on table 10: the tree of a new booking shows the table as
    ''' booked when its window (time plus duration) reaches 19:00, until 20:30, and free otherwise.
    ''' </summary>
    <Fact()> Public Sub TableStatesFollowTheTimeAndDuration()
        Dim day As New Date(2031, 5, 12)
        Book(day, New TimeSpan(19, 0, 0), "Booked", Nothing, "10")
        Dim dlg As New BookingDialog
        dlg.Show()
        PickSection(dlg, section)
        dlg.DateEdit1.DateTime = day
        ' The new booking's own duration is set to 60 minutes before any time is picked.
        dlg.spinTurnTime.Value = 60
        Dim states As New List(Of String)
        ' At 17:00 the window ends at 18:00, short of 19:00, so table 10 keeps its checkbox; at
        ' 18:00 the window ends at 19:00 and shows "Booked at"; 19:30 lies inside 19:00 to 20:30
        ' and shows "Booked until". Each label is cut after its first closing parenthesis.
        For Each time As TimeSpan In New TimeSpan() {New TimeSpan(17, 0, 0), New TimeSpan(18, 0, 0), New TimeSpan(19, 30, 0)}
            PickTime(dlg, time)
            Dim ten As Infragistics.Win.UltraWinTree.UltraTreeNode = TableNode(dlg, "10")
            states.Add(ten.Override.NodeStyle.ToString & " " & ten.Text.Substring(0, ten.Text.IndexOf(")") + 1))
        Next
        Dim eleven As Infragistics.Win.UltraWinTree.UltraTreeNode = TableNode(dlg, "11")
        dlg.Close()
        Assert.Equal(New String() {"CheckBox 10 (4-Top)", "Standard 10 (4-Top - Booked at " & CDate("19:00").ToShortTimeString & ")", _
            "Standard 10 (4-Top - Booked until " & CDate("20:30").ToShortTimeString & ")"}, states.ToArray)
        ' Table 11 has no booking and stays selectable.
        Assert.Equal(Infragistics.Win.UltraWinTree.NodeStyle.CheckBox, eleven.Override.NodeStyle)
    End Sub

    ''' <summary>
    ''' Save and Close stops at the first missing field, with a message, and stores nothing: the
    ''' checks run in the order guest, section, date, time.
    ''' </summary>
    <Theory()> <InlineData("guest")> <InlineData("section")> <InlineData("date")> <InlineData("time")>
    Public Sub SaveStopsAtAMissingField(ByVal missing As String)
        Dim dlg As New BookingDialog
        dlg.Show()
        ' Every field but the missing one is filled; the date is always set so time items exist,
        ' and in the date case it is cleared only after the time was picked.
        If missing <> "guest" Then PickGuest(dlg, guest)
        If missing <> "section" Then PickSection(dlg, section)
        dlg.DateEdit1.DateTime = New Date(2031, 5, 19)
        If missing <> "time" Then PickTime(dlg, New TimeSpan(19, 0, 0))
        If missing = "date" Then dlg.DateEdit1.EditValue = Nothing
        ' Armed before Save, which shows the message box in its own modal loop.
        Dim caption As Func(Of String) = Answer("OK")
        Tool(dlg, "Save")
        Dim b As Booking = dlg.Booking
        Dim result As DialogResult = dlg.DialogResult
        dlg.Close()
        Rethrow()
        Assert.Equal("Pelvanix Concept", caption())
        Assert.NotEqual(DialogResult.OK, result)
        ' Still a new object in its session, so nothing was stored.
        Assert.True(b.Session.IsNewObject(b))
        ' Collects the fields the dialog copied into the booking before it stopped; a missing date
        ' leaves guest and section set, which must equal the first two entries of the order.
        Dim reached As New List(Of String)
        If b.Guest IsNot Nothing Then reached.Add("guest")
        If b.Section IsNot Nothing Then reached.Add("section")
        If b.Date <> Date.MinValue Then reached.Add("date")
        Dim order As New List(Of String)(New String() {"guest", "section", "date", "time"})
        Assert.Equal(order.GetRange(0, order.IndexOf(missing)).ToArray, reached.ToArray)
    End Sub

    ''' <summary>
    ''' A closing holiday of the section: the dialog lists no times and shows the closed notice.
    ''' </summary>
    <Fact()> Public Sub HolidayClosesTheSectionsDay()
        Dim day As New Date(2031, 6, 2)
        Dim holiday As HolidaySchedule = ClosingHoliday("Closed for repairs", day)
        Dim dlg As New BookingDialog
        dlg.Show()
        PickSection(dlg, section)
        ' The day after the holiday is counted first, as an ordinary open day.
        dlg.DateEdit1.DateTime = day.AddDays(1)
        Dim open As Integer = dlg.cmbTime.Properties.Items.Count
        dlg.DateEdit1.DateTime = day
        Dim times As Integer = dlg.cmbTime.Properties.Items.Count
        Dim notice As String = dlg.lblInfo.Text
        dlg.Close()
        ' The holiday is removed and deleted before the asserts, so a failing assert does not
        ' leave it in the shared database.
        section.HolidaySchedule.Remove(holiday)
        holiday.Delete()
        Assert.Equal(49, open)
        Assert.Equal(0, times)
        Assert.Equal("The section 'Dining Room' is closed on " & day.ToLongDateString & ".", notice)
    End Sub

    ''' <summary>
    ''' A date changed to one on which the section is closed takes the time and tables chosen
    ''' before with it: Save and Close then asks for a time and stores nothing.
    ''' </summary>
    <Fact()> Public Sub DateChangedToAClosedDayDropsTheChosenTimeAndTables()
        Dim day As New Date(2031, 6, 16)
        Dim holiday As HolidaySchedule = ClosingHoliday("Private party", day)
        Dim dlg As New BookingDialog
        dlg.Show()
        PickGuest(dlg, guest)
        PickSection(dlg, section)
        ' Time and table are chosen on the open day after the holiday, and then the date moves
        ' back onto the holiday.
        dlg.DateEdit1.DateTime = day.AddDays(1)
        PickTime(dlg, New TimeSpan(19, 0, 0))
        TableNode(dlg, "10").CheckedState = CheckState.Checked
        dlg.DateEdit1.DateTime = day
        Dim caption As Func(Of String) = Answer("OK")
        Tool(dlg, "Save")
        Dim b As Booking = dlg.Booking
        ' No table nodes are left on the closed day.
        Dim tables As Integer = dlg.UltraTree1.Nodes.Count
        dlg.Close()
        section.HolidaySchedule.Remove(holiday)
        holiday.Delete()
        Rethrow()
        Assert.Equal("Pelvanix Concept", caption())
        Assert.True(b.Session.IsNewObject(b))
        Assert.Equal(0, tables)
    End Sub

    ''' <summary>
    ''' A booking moved to an earlier time whose window reaches its own slot finds its table free,
    ''' not booked by itself.
    ''' </summary>
    <Fact()> Public Sub BookingMovedEarlierFindsItsOwnTableFree()
        Dim b As Booking = Book(New Date(2031, 6, 23), New TimeSpan(19, 0, 0), "Booked", Nothing, "10")
        ' Opens the dialog on the existing booking; moved from 19:00 to 18:00, its 90 minutes
        ' reach its own 19:00 slot, yet table 10 must stay selectable.
        Dim dlg As New BookingDialog(b)
        dlg.Show()
        PickTime(dlg, New TimeSpan(18, 0, 0))
        Dim ten As Infragistics.Win.UltraWinTree.UltraTreeNode = TableNode(dlg, "10")
        Dim state As String = ten.Override.NodeStyle.ToString & " " & ten.Text.Substring(0, ten.Text.IndexOf(")") + 1)
        dlg.Close()
        Assert.Equal("CheckBox 10 (4-Top)", state)
    End Sub

    ''' <summary>
    ''' A save that fails, here on a booking another user changed meanwhile, shows the error and
    ''' leaves the dialog open, not OK.
    ''' </summary>
    <Fact()> Public Sub FailedSaveLeavesTheDialogOpen()
        Dim b As Booking = Book(New Date(2031, 6, 30), New TimeSpan(19, 0, 0), "Booked")
        Dim dlg As New BookingDialog(b)
        dlg.Show()
        ' Loaded, changed and saved through a separate session, so the dialog's copy of the
        ' booking is out of date when it saves.
        Dim elsewhere As Booking = Stored(b)
        elsewhere.Note = "Changed at the front desk"
        elsewhere.Save()
        Dim caption As Func(Of String) = Answer("OK")
        Tool(dlg, "Save")
        Dim result As DialogResult = dlg.DialogResult
        dlg.Close()
        Rethrow()
        ' Only that a message box appeared is checked, not its caption.
        Assert.NotNull(caption())
        Assert.NotEqual(DialogResult.OK, result)
    End Sub

    <Fact()> Public Sub PrintInTheMultiDayViewGroupsByDate()
        Dim ex As BookingExplorer = Explorer()
        Dim day As New Date(2031, 5, 26)
        ' Created out of order, the next day first and the later time before the earlier one, so
        ' the report's order cannot come from the order of creation.
        Dim second As Booking = Book(day.AddDays(1), New TimeSpan(18, 0, 0), "Booked")
        Dim late As Booking = Book(day, New TimeSpan(20, 0, 0), "Booked")
        Dim early As Booking = Book(day, New TimeSpan(18, 0, 0), "Booked")
        OneDay(ex, day)
        Command("BookingMultiDayView")
        SetEdit("BookingDate2", day.AddDays(1))
        Dim report As BookingReport = Nothing
        WhenShown(Function(f) TypeOf f Is ReportViewer, Sub(f)
                                                             report = CType(CType(f, ReportViewer).Report, BookingReport)
                                                             f.Close()
                                                         End Sub)
        Command("GuestPrint")
        ' Back to the single-day view before the asserts.
        Command("BookingSingleDayView")
        Dim times As New List(Of Date)
        For Each row As DataRowView In CType(report.DataSource, DataView)
            times.Add(CDate(row("Time")))
        Next
        ' Rows must come ordered by date and then by time, and the shown group header must group
        ' on Date.
        Assert.Equal(New Date() {early.Time, late.Time, second.Time}, times.ToArray)
        Assert.True(report.Sections("GroupHeader1").Visible)
        Assert.Equal("Date", CType(report.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader).DataField)
    End Sub

#End Region

End Class
