Imports Pelvanix.Concept.Objects.Bookings
Imports Pelvanix.Concept.Objects.Mapping
Imports Pelvanix.Concept.Objects.Guests
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Xpo
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid


''' <summary>
''' Dialog for creating or editing one Booking. The parameterless constructor starts a new
''' Regular booking, and the other loads the given booking into the controls.
''' </summary>
Public Class BookingDialog
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Regular matches the state button the designer leaves checked.
        BookingCore = New Booking
        BookingCore.Type = Booking.BookingType.Booking

        InitializeData()

        DateEdit1.EditValue = Now()
        ' Clearing the guest runs popupGuests_EditValueChanged, which disables Edit and Clear.
        popupGuests.EditValue = Nothing

        InitializeStatusDropDown(Nothing)

        ' A new booking defaults Taken By to the logged-on Windows user.
        Me.txtTakenBy.EditValue = Environment.UserName
    End Sub

    Public Sub New(ByRef booking As Booking)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        BookingCore = booking
        InitializeData()

        With booking
            Me.popupLocationBrowser.SelectSection(.Section)

            Me.popupLocation.EditValue = .Section
            Me.CurrentSection = .Section

            If .Type = Booking.BookingType.Hold Then
                Dim toolHold As Infragistics.Win.UltraWinToolbars.StateButtonTool
                toolHold = Me.UltraToolbarsManager1.Tools("Hold")
                toolHold.Checked = True
            End If

            If Not .Guest Is Nothing Then
                Dim rowHandle As Integer
                ' LocateByValue gives a negative handle when the guest is not in the grid.
                ' popupGuests_QueryResultValue then returns nothing for that focus.
                rowHandle = Me.GridView1.LocateByValue(0, Me.gcOid, .Guest.Oid)
                Me.GridView1.FocusedRowHandle = rowHandle
                Me.popupGuests.EditValue = .Guest
            End If


            Me.spinGuests.Value = .Size
            ' CurrentSection must already be set here. Changing the date then runs
            ' DateEdit1_EditValueChanged, which is the only thing that loads Me.Day in this
            ' constructor, and the time check below reads Me.Day.
            Me.DateEdit1.DateTime = .Date.Date

            'Show the times for the currently selected location
            ShowTimes()

            ' Only the time of day is compared. A booking starting exactly at closing time
            ' passes.
            If .Time.TimeOfDay < Me.Day.OpeningTime.TimeOfDay Or .Time.TimeOfDay > Me.Day.ClosingTime.TimeOfDay Then
                ' The booking to display begins before the location is open or ends after it has closed
                MessageBox.Show("Pelvanix Concept was unable to fully display this booking becuase it contains an invalid time for the selected date. Please adjust your section settings or select a new time for this booking.", "Pelvanix Concept", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'This code is necessary because a time of 6:00 PM is not equal to 6:00 PM
                Dim timeItem As TimeComboItem
                ' Combo items are TimeComboItem objects whose times have their seconds
                ' stripped, so the match is on TimeSpan values. A booking time with nonzero
                ' seconds selects nothing.
                For Each timeItem In Me.cmbTime.Properties.Items
                    If TimeSpan.Equals(timeItem.Time, .Time.TimeOfDay) Then
                        ' Selecting an item runs cmbTime_SelectedValueChanged, which builds
                        ' the table tree and checks this booking's tables.
                        Me.cmbTime.SelectedItem = timeItem
                    End If
                Next
            End If

            ' A changed turn time runs spinTurnTime_EditValueChanged, which rebuilds the tree
            ' for the new window.
            Me.spinTurnTime.Value = .TurnMinutes
            Me.cmbTables.Text = .TableString

            Me.txtNote.EditValue = .Note
            Me.txtTakenBy.EditValue = .TakenBy

            Me.txtUserField1.Text = .UserField1
            Me.txtUserField2.Text = .UserField2

            'ENABLE TOOLBAR
            UltraToolbarsManager1.Tools("DeleteBooking").SharedProps.Enabled = True

        End With

        InitializeStatusDropDown(booking.Status)

        ' The time goes through its string form to get a short time string. For a hold without
        ' a guest the first placeholder is empty.
        Me.Text = String.Format("{0} ({1} {2}) - Booking", Booking.Guest, Booking.Date.ToShortDateString, Date.Parse(Booking.Time.ToString).ToShortTimeString)

    End Sub
#End Region

    ' BACKING MEMBER FOR THE PUBLIC READ/WRITE PROPERTY : BOOKING
    Private BookingCore As Booking
    Private dv As DataView
    Private Day As Pelvanix.Concept.Objects.Bookings.Day
    Private CurrentSection As Section
    Private LocationListCore As ArrayList
    ''' <summary>
    ''' Field initializers run before the constructor body, so InitializeData can already call
    ''' Display on this browser.
    ''' </summary>
    Private WithEvents popupLocationBrowser As New LocationBrowser

    Public Property Booking() As Booking
        Get
            Return BookingCore
        End Get
        Set(ByVal Value As Booking)
            BookingCore = Value
        End Set
    End Property

    Private Sub InitializeData()
        'Bind the guest grid
        gridGuests.DataSource = New DevExpress.Xpo.XtraData.XpoXtraDataAdapter(Repository.GuestCollection)

        ' Without a focused row, the guest popup returns no guest until one is picked.
        GridView1.FocusedRowHandle = -1

        'Fill the location browser
        popupLocationBrowser.Display()
    End Sub

    Private Sub ReservationDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        popupLocationBrowser.Display()

        'Initialize the location browser
        popupLocationBrowser.Size = New System.Drawing.Size(Me.popupLocation.Width, 220)
        ' The browser becomes the popup only on Load, after both constructors have run, and
        ' its width follows the editor.
        popupLocation.Properties.PopupControl = popupLocationBrowser

        'Initialize Search In dropdown
        Dim col As GridColumn
        ' Every grid column caption, including hidden ones, is offered.
        ' txtGuestSearch_EditValueChanged finds its column by caption, so "Last Name" must
        ' stay a caption for the default to work.
        For Each col In Me.GridView1.Columns
            Me.cmbGuestSearchIn.Properties.Items.Add(col.Caption)
        Next
        Me.cmbGuestSearchIn.SelectedItem = "Last Name"

    End Sub

    ''' <summary>
    ''' Appends every status and selects by reference. The status passed in must be the same
    ''' instance held in Repository.BookingStatusCollection. If no instance matches and the
    ''' argument is not Nothing, nothing is selected. Call this once per dialog, because the
    ''' list is never cleared.
    ''' </summary>
    Private Sub InitializeStatusDropDown(ByVal selectedStatus As BookingStatus)
        Dim status As BookingStatus
        For Each status In Repository.BookingStatusCollection
            cmbStatus.Properties.Items.Add(status)
            If status Is selectedStatus Then
                cmbStatus.SelectedItem = status
            End If
        Next
        If selectedStatus Is Nothing Then
            cmbStatus.SelectedIndex = 0
        End If

    End Sub

    Private Sub gridGuests_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridGuests.DoubleClick
        Me.popupGuests.ClosePopup()
    End Sub

    Private Sub popupGuests_QueryResultValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryResultValueEventArgs) Handles popupGuests.QueryResultValue
        ' Negative handles cover both "no row focused" and invalid rows. In those cases
        ' e.Value is left unchanged.
        If GridView1.FocusedRowHandle > -1 Then
            Dim g As Guest = Me.GridView1.GetRow(Me.GridView1.FocusedRowHandle)
            e.Value = g
            popupGuests.EditValue = g
        End If
    End Sub

    Private Sub popupGuests_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupGuests.EditValueChanged
        Try
            Dim toolEditGuest As Infragistics.Win.UltraWinToolbars.ButtonTool
            Dim toolClearGuest As Infragistics.Win.UltraWinToolbars.ButtonTool

            toolEditGuest = Me.UltraToolbarsManager1.Tools("EditGuest")
            toolClearGuest = Me.UltraToolbarsManager1.Tools("ClearGuest")

            ' Edit and Clear apply only while a guest is set.
            If popupGuests.EditValue Is Nothing Then
                toolEditGuest.SharedProps.Enabled = False
                toolClearGuest.SharedProps.Enabled = False
            Else
                toolEditGuest.SharedProps.Enabled = True
                toolClearGuest.SharedProps.Enabled = True
            End If
        Catch
        End Try
    End Sub

    Private Sub DoNewGuest()

        Me.Cursor = Cursors.WaitCursor

        'Instantiate and load the new Guest profile form
        Dim g As New Guest
        Dim pnf As New Pelvanix.Concept.Client.Guests.Forms.Profile(g)

        'Set up fields with search values
        If Me.cmbGuestSearchIn.Text = "Last Name" Then
            pnf.txtFullName.Text = Me.txtGuestSearch.Text
        ElseIf Me.cmbGuestSearchIn.Text = "First Name" Then
            pnf.txtFullName.Text = Me.txtGuestSearch.Text
        ElseIf Me.cmbGuestSearchIn.Text = "Member #" Then
            pnf.txtMemberNumber.Text = Me.txtGuestSearch.Text
        ElseIf Me.cmbGuestSearchIn.Text = "Telephone" Then
            pnf.txtTelephone.Text = Me.txtGuestSearch.Text
        End If

        If pnf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The new guest is only found after the refresh. Focusing its row lets the popup
            ' return it if reopened.
            Me.gridGuests.RefreshDataSource()
            Dim rowHandle As Integer
            rowHandle = Me.GridView1.LocateByValue(0, Me.gcOid, pnf.Guest.Oid)
            Me.GridView1.FocusedRowHandle = rowHandle
            Me.popupGuests.EditValue = pnf.Guest
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub DoClearGuest()
        'Deselect the guest
        GridView1.FocusedRowHandle = -1
        popupGuests.EditValue = Nothing

    End Sub

    ''' <summary>
    ''' Lists the names of the checked top-level nodes, for example "T1, T4". displayText starts
    ''' as Nothing, which VB treats as equal to String.Empty, so nothing checked shows nothing.
    ''' </summary>
    Private Sub popupTables_QueryDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryDisplayTextEventArgs) Handles cmbTables.QueryDisplayText

        Dim displayText As String

        Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim nodes As Infragistics.Win.UltraWinTree.NodeEnumerator
        nodes = UltraTree1.Nodes.GetEnumerator

        While nodes.MoveNext
            node = nodes.Current
            If node.CheckedState = CheckState.Checked Then

                If displayText = String.Empty Then
                    displayText = CType(node.Tag, Table).Name
                Else
                    displayText = displayText & ", " & CType(node.Tag, Table).Name
                End If

            End If
        End While

        e.DisplayText = displayText

    End Sub

    ''' <summary>
    ''' Reselecting the current section keeps the chosen time and tables. Any other section
    ''' resets both and reloads the day before showing times.
    ''' </summary>
    Private Sub popupLocation_QueryResultValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryResultValueEventArgs) Handles popupLocation.QueryResultValue
        'POPUPS CAN BEHAVE ODD
        If e.Value Is Me.CurrentSection Then
            'Do nothing!
        Else

            'Clear the list of valid bookingtimes we can select from in the cmbTime combo
            Me.cmbTime.Properties.Items.Clear()
            'Clear out the tree of tables
            Me.UltraTree1.Nodes.Clear()
            'Clear out any text typed into the editboxes
            ' if the location changes we need to clear the table entry text
            Me.cmbTime.Text = String.Empty
            Me.cmbTables.Text = String.Empty
            Me.cmbTables.Refresh()

            If e.Value.GetType Is GetType(Section) Then
                'Toggle the Currently selected location
                CurrentSection = e.Value

                ' Get the days information for the date currently set in datedit
                ' if we get nothing back, this means that the location was closed
                ' on that date.
                Me.Day = TableManagement.GetDaysAvailability(CurrentSection, Me.DateEdit1.DateTime)
                Me.ShowTimes()

                ' The time combo is empty at this point, so the turn-time handler does not
                ' rebuild the tree.
                Me.spinTurnTime.Value = CType(e.Value, Section).TurnTime

            End If
        End If

    End Sub

    Private Sub ShowTimes()
        ' A closed or unloaded day returns without touching the time list or the info panel.
        If Me.Day Is Nothing Then
            Return
        End If

        'CLEAR OUT THE COMBOBOX
        Me.cmbTime.Properties.Items.Clear()
        ' The time and tables chosen from the old list go with it.
        Me.cmbTime.Text = String.Empty
        Me.UltraTree1.Nodes.Clear()
        If Me.Day.IsOpen Then
            Me.panelInfo.Visible = False

            Dim slot As TimeSlot
            For Each slot In Me.Day.TimeSlots
                Dim item As TimeComboItem
                item = New TimeComboItem

                ' Seconds are dropped so items compare equal to booking times and to the times
                ' ShowTables matches: 18:00:30 becomes 18:00:00.
                item.Time = New TimeSpan(slot.Time.Hours, slot.Time.Minutes, 00)

                Me.cmbTime.Properties.Items.Add(item)
            Next
        Else
            Me.lblInfo.Text = String.Format("The section '{0}' is closed on {1}.", Me.popupLocation.Text, Me.DateEdit1.DateTime.ToLongDateString)
            Me.panelInfo.Visible = True
        End If
    End Sub

    Private Sub ShowTables(ByVal time As TimeSpan)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Get the value for turn time
        Dim TurnMinutes As Integer = Me.spinTurnTime.Value

        Dim slot As Pelvanix.Concept.Objects.Bookings.TimeSlot
        Dim searchTime As TimeSpan
        'Clear out the tree of tables
        UltraTree1.Nodes.Clear()

        For Each slot In Me.Day.TimeSlots
            searchTime = New TimeSpan(slot.Time.Hours, slot.Time.Minutes, 0)

            ' Only the selected slot produces nodes. The other slots are read only through the
            ' window scan.
            If searchTime = time Then

                Dim tableSlotItem As TableSlot
                For Each tableSlotItem In slot.TableSlots

                    'Define required variables
                    Dim bookedString As String = String.Empty
                    Dim node As New Infragistics.Win.UltraWinTree.UltraTreeNode
                    'Hold the table object in the 'Tag' object
                    node.Tag = tableSlotItem.Table

                    'Determine information about the table/time combo
                    ' A table is booked if one of two conditions are met:
                    '	1. A booking began in a previous time slot and now occupies ALL that time slots
                    '	2. A booking began in this time slot.

                    'Beginning from the current timeslot go through each timeslot within the turn time
                    Dim searchTimeStr As String = slot.Time.ToString
                    Dim lastSearchTime As TimeSpan
                    Dim subFifteen As TimeSpan
                    ' Scans forward from this slot in 15-minute steps up to the slot time plus
                    ' the turn time, both ends included. With an 18:00 slot and 90 minutes it
                    ' checks 18:00, 18:15 and so on to 19:30, then stops when the next step,
                    ' 19:45, passes 19:30. A turn time of 0 checks only the slot itself.
                    Do
                        Try
                            'search the current TIMESLOT we are examining
                            Dim currentTimeSlot As Pelvanix.Concept.Objects.Bookings.TimeSlot
                            ' Time slots are keyed by the TimeSpan string, such as "18:15:00",
                            ' and table slots by the table Oid string. A missing key throws
                            ' and the catch skips that step, which happens when the window
                            ' runs past the last slot of the day.
                            currentTimeSlot = Day.TimeSlots.Item(searchTimeStr)

                            'search this timeslot for the current tableslot
                            Dim currentTableSlot As TableSlot
                            currentTableSlot = currentTimeSlot.TableSlots(tableSlotItem.Table.Oid.ToString)

                            ' Only the first slot in the window whose booking, other than this
                            ' dialog's own, includes this table sets bookedString. Later matches
                            ' never overwrite it.
                            If Not currentTableSlot.Booking Is Nothing And currentTableSlot.Booking IsNot Me.Booking And bookedString = String.Empty Then
                                'if the booking is NOT nothing and the bookedString is not yet set
                                'look to see if THIS tableslot is one of the ones the currenttableslot is

                                'This code WORKS, but if the guest selects tables FOR someone
                                'THAN two tables this does NOT get picked up
                                Dim searchTable As Table
                                For Each searchTable In currentTableSlot.Booking.Tables
                                    If searchTable.Oid.ToString() = tableSlotItem.Table.Oid.ToString Then
                                        'parse the current time slot into a datatime
                                        Dim tempBookedDate As Date
                                        ' Parsing the TimeSpan string gives today's date at
                                        ' that time. Only the time is kept, shown in the
                                        ' current culture, for example "6:15 PM".
                                        tempBookedDate = Date.Parse(currentTimeSlot.Time.ToString())
                                        bookedString = tempBookedDate.ToShortTimeString()
                                    End If

                                Next
                            End If

                        Catch
                        End Try

                        'Now add 15 minutes to the searchTime string we are looking at if the loop goes again
                        Dim newtime As TimeSpan = TimeSpan.Parse(searchTimeStr)
                        subFifteen = New TimeSpan(0, 15, 0)
                        newtime = newtime.Add(subFifteen)
                        searchTimeStr = newtime.ToString()

                        lastSearchTime = TimeSpan.Parse(searchTimeStr)
                        ' subFifteen is reused here as the turn length, so the Until test
                        ' compares against the slot time plus TurnMinutes rather than plus 15
                        ' minutes.
                        subFifteen = New TimeSpan(0, TurnMinutes, 0)
                    Loop Until lastSearchTime > subFifteen + slot.Time

                    ' Branch order matters. The first two branches need an empty table slot.
                    ' The third catches this dialog's own booking before the last branch
                    ' treats any other booking as blocking.
                    If tableSlotItem.Booking Is Nothing And bookedString = String.Empty Then
                        'Not booked
                        node.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
                        node.Override.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.True
                        node.Override.NodeAppearance.Image = ImageList1.Images(0)
                        ' For example "T4 (6-Top) " followed by a tab and the table note.
                        ' Image 0 marks a table that can be checked.
                        Dim noteString As String = String.Format("{0} ({1}-Top) {2}", tableSlotItem.Table.Name, tableSlotItem.Table.Capacity, ControlChars.Tab & tableSlotItem.Table.Note)
                        node.Text = noteString
                    ElseIf tableSlotItem.Booking Is Nothing And bookedString > String.Empty Then
                        'Previously booked
                        node.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.Standard
                        node.Override.ReserveCheckBoxSpace = Infragistics.Win.DefaultableBoolean.True
                        'Note: This gives false value, the booking may not be current
                        node.Override.NodeAppearance.Image = ImageList1.Images(2)
                        Dim noteString As String = String.Format("{0} ({1}-Top - {2}) {3}", tableSlotItem.Table.Name, tableSlotItem.Table.Capacity, "Booked at " & bookedString, ControlChars.Tab & tableSlotItem.Table.Note)
                        node.Text = noteString
                    ElseIf tableSlotItem.Booking Is Me.Booking Then
                        'We are dealing with the current booking in this slot
                        'Check it
                        node.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
                        node.CheckedState = CheckState.Checked
                        node.Override.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.True
                        node.Override.NodeAppearance.Image = ImageList1.Images(0)
                        Dim noteString As String = String.Format("{0} ({1}-Top - {2}) {3}", tableSlotItem.Table.Name, tableSlotItem.Table.Capacity, "Current Booking", ControlChars.Tab & tableSlotItem.Table.Note)
                        node.Text = noteString
                    Else
                        'We are dealing with the booking in this slot (not current)
                        'Uncheck and disable it
                        node.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.Standard
                        node.Override.ReserveCheckBoxSpace = Infragistics.Win.DefaultableBoolean.True
                        node.Text &= " Booked until " & tableSlotItem.Booking.Time.AddMinutes(tableSlotItem.Booking.TurnMinutes).ToShortTimeString
                        node.Override.NodeAppearance.Image = ImageList1.Images(1)
                        ' The end time is the other booking's start plus its turn minutes:
                        ' 18:00 plus 90 gives 7:30 PM. This assignment replaces the text built
                        ' just above.
                        Dim noteString As String = String.Format("{0} ({1}-Top - {2}) {3}", tableSlotItem.Table.Name, tableSlotItem.Table.Capacity, "Booked until " & tableSlotItem.Booking.Time.AddMinutes(tableSlotItem.Booking.TurnMinutes).ToShortTimeString, tableSlotItem.Table.Note)
                        node.Text = noteString
                    End If
                    UltraTree1.Nodes.Add(node)

                Next

            End If

        Next

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub txtGuestSearch_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGuestSearch.EditValueChanged

        Me.Cursor = Cursors.WaitCursor

        Dim col As GridColumn
        For Each col In GridView1.Columns
            If col.Caption = Me.cmbGuestSearchIn.Text Then

                Dim filterString, displayString As String
                ' An EditValue of Nothing also counts as empty in VB and clears all column
                ' filters.
                If Not Me.txtGuestSearch.EditValue = String.Empty Then
                    'There is a filter value supplied
                    Dim searchText As String = Me.txtGuestSearch.Text.Replace("'", "''")
                    ' Quotes are doubled and a trailing * gives a prefix match: O'Neil in Last
                    ' Name becomes [LastName] LIKE 'O''Neil*'.
                    filterString = String.Format("[{0}] LIKE '{1}*'", col.FieldName, searchText)
                    displayString = String.Format("[{0}] LIKE '{1}*'", col.Caption, searchText)

                    ' Only the first column whose caption matches is filtered. A filter set
                    ' earlier on another column stays until the box is emptied.
                    col.FilterInfo = New DevExpress.XtraGrid.Columns.ColumnFilterInfo(filterString, displayString)
                Else
                    'There is no filter value supplied
                    GridView1.ClearColumnsFilter()
                End If

                Exit For
            End If
        Next

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DoEditGuest()
        Dim g As Guest = Me.popupGuests.EditValue
        Dim pnf As Pelvanix.Concept.Client.Guests.Forms.Profile
        pnf = New Pelvanix.Concept.Client.Guests.Forms.Profile(g)
        pnf.ShowDialog(Me)

    End Sub

    Private Sub cmbTime_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTime.SelectedValueChanged
        ' Rebuilding the tree drops any checks except those for this booking's own tables.
        If Me.cmbTime.SelectedIndex > -1 Then
            ' The selected value changed and all tables show no tables selected
            Dim selectedTime As TimeSpan = CType(cmbTime.SelectedItem, Pelvanix.Concept.Client.TimeComboItem).Time
            ShowTables(selectedTime)
        End If
    End Sub

    Private Sub DateEdit1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateEdit1.EditValueChanged
        If Not Me.CurrentSection Is Nothing Then
            'Get the days available from the database
            Me.Day = TableManagement.GetDaysAvailability(CurrentSection, Me.DateEdit1.DateTime)
            'Redisplay the times
            Me.ShowTimes()
        End If
    End Sub

    Private Sub SaveBooking()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim nodes As Infragistics.Win.UltraWinTree.NodeEnumerator
        Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim t As Table
        Try
            With Booking

                ' Type is decided first because it sets whether a guest is required. Status is
                ' written only for Regular bookings.
                If CType(Me.UltraToolbarsManager1.Tools("Hold"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked Then
                    .Type = Booking.BookingType.Hold
                Else
                    .Type = Booking.BookingType.Booking
                    .Status = Me.cmbStatus.SelectedItem
                End If

                ' Each validation exit leaves the dialog open without saving, but fields
                ' assigned before it have already changed Booking.
                If popupGuests.EditValue Is Nothing Then
                    If .Type = Booking.BookingType.Hold Then
                        .Guest = Nothing
                    Else
                        MessageBox.Show("All regular Pelvanix Concept bookings must be linked to a guest profile. Please do one of the following: " & ControlChars.CrLf & ControlChars.CrLf & "   1. View, search and select an existing guest by using the 'Guest Drop-Down', or" & ControlChars.CrLf & "   2. Create a new guest profile with the 'New' toolbar button, or" & ControlChars.CrLf & "   3. Set the Booking Type to 'Hold'.", "Pelvanix Concept", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Else
                    .Guest = popupGuests.EditValue
                End If

                'datasource for the popup is now set not to allow nulls
                'since sect is now a CLS property we can check it for a not Nothing value
                If Me.CurrentSection Is Nothing Then
                    MessageBox.Show("You must select a section.", "Pelvanix Concept", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    .Section = Me.CurrentSection
                    ' Outlet and Location always follow the chosen section's parent chain.
                    .Outlet = .Section.ParentOutlet
                    .Location = .Outlet.ParentLocation
                End If

                ' An unset DateTime compares equal to DateTime.MinValue.
                If DateEdit1.DateTime = Nothing Then
                    MessageBox.Show("You must select a date.", "Pelvanix Concept", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    .Date = DateEdit1.DateTime.Date
                End If

                Dim bookingDate As Date
                Dim searchTime As Date

                If Me.cmbTime.Text = String.Empty Then
                    MessageBox.Show("You must select a time.", "Pelvanix Concept", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                bookingDate = DateEdit1.DateTime

                ' Relies on the selected item's display text parsing as a time. Only its hour,
                ' minute and second are joined to the chosen date.
                searchTime = Date.Parse(cmbTime.Text.ToString)
                .Time = New DateTime(bookingDate.Year, bookingDate.Month, bookingDate.Day, searchTime.Hour, searchTime.Minute, searchTime.Second)

                .Size = CInt(Me.spinGuests.Value)
                .Note = Me.txtNote.Text

                .TurnMinutes = spinTurnTime.Value

                'Creation time for booking
                If Booking.Session.IsNewObject(Booking) Then
                    .Created = DateTime.Now
                End If

                Dim count As Integer
                ' The upper bound is read once, and the first element is removed that many
                ' times, so the collection always ends empty. Removing by a rising index would
                ' skip items.
                For count = 0 To .Tables.Count - 1
                    .Tables.Remove(.Tables(0))
                Next

                ' The tree holds only the tables for the currently selected time.
                nodes = UltraTree1.Nodes.GetEnumerator
                While nodes.MoveNext()
                    node = nodes.Current
                    If node.CheckedState = CheckState.Checked Then
                        t = node.Tag
                        .Tables.Add(t)
                    End If
                End While

                .UserField1 = Me.txtUserField1.Text
                .UserField2 = Me.txtUserField2.Text
                .TakenBy = Me.txtTakenBy.Text

                .Save()
            End With

        Catch ex As Exception
            ' A failed save leaves the dialog open, so the caller never takes the booking as saved.
            MsgBox(ex.ToString)
            Exit Sub
        End Try


        Me.DialogResult = DialogResult.OK
    End Sub

    Public Sub ValidateForm()
        Me.lblInfo.Text = String.Empty
        'Validate form
        If DateEdit1.DateTime < Now() Then
            Me.lblInfo.Text = "This booking occurs in the past."
            Me.panelInfo.Visible = True
        End If

        If Me.lblInfo.Text = String.Empty Then
            'no errors
            Me.panelInfo.Visible = False
        End If

    End Sub

    Private Sub DoDeleteBooking()
        'Confirm the user wants to delete
        If MessageBox.Show("Deleting bookings can not be undone. Are you sure?", "Confirm Booking Delete", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
            Booking.Delete()
            Booking.Save()
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        Select Case e.Tool.Key

            Case "Save"
                SaveBooking()
            Case "NewGuest"
                DoNewGuest()
            Case "ClearGuest"
                DoClearGuest()
            Case "EditGuest"
                DoEditGuest()
            Case "Exit"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Case "Regular"
                Me.lblStatus.Visible = True
                Me.cmbStatus.Visible = True
            ' Holds are saved without a guest and without a status, so both are cleared or
            ' hidden here.
            Case "Hold"
                DoClearGuest()

                Me.lblStatus.Visible = False
                Me.cmbStatus.Visible = False
            Case "DeleteBooking"
                DoDeleteBooking()

        End Select

    End Sub

    Private Sub UltraTree1_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles UltraTree1.AfterSelect

        Try
            ' NewSelections is empty when nodes expand or collapse, so indexing it throws and
            ' the note is cleared.
            Me.lblTableNote.Text = CType(e.NewSelections(0).Tag, Table).Note
        Catch
            'Index was out of range - occurs when expanding and contracting nodes
            Me.lblTableNote.Text = String.Empty
        End Try

    End Sub

    Private Sub spinTurnTime_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spinTurnTime.EditValueChanged
        ' The turn time sets the length of the window ShowTables scans, so the tree is rebuilt
        ' for the selected time.
        If Me.cmbTime.SelectedIndex > -1 Then
            ' The selected value changed and all tables show no tables selected
            Dim searchTime As TimeSpan = CType(cmbTime.SelectedItem, Pelvanix.Concept.Client.TimeComboItem).Time
            ShowTables(searchTime)
        End If
    End Sub
End Class
