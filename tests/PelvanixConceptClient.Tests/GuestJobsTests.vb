''' <summary>
''' The guest jobs as the program joins them: the home page, the Guest Explorer, the profile and
''' its dialogs, LogActivity and the socket listener, on the SQL Server stand-in. Modal dialogs
''' are answered from timers while they show, as a user answers them.
''' </summary>
Public Class GuestJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Shared, so the socket listener thread is started once for the whole run; xUnit makes a new
    ''' instance of this class for each test, and later tests reuse the listener already bound to
    ''' port 11000.
    ''' </summary>
    Private Shared listening As Boolean
    ''' <summary>
    ''' Forms made by Host, disposed in Dispose so that the windows of one test do not stay open
    ''' into the next.
    ''' </summary>
    Private ReadOnly hosts As New List(Of Form)
    ''' <summary>
    ''' Holds the watch timer and one timer per Expect; Dispose stops them so none answers a dialog
    ''' of a later test.
    ''' </summary>
    Private ReadOnly timers As New List(Of Timer)
    ''' <summary>
    ''' One single-element array per awaited dialog, holding its type name. The array's identity
    ''' tells two expectations for the same type apart, and the list order is the order in which
    ''' they are served.
    ''' </summary>
    Private ReadOnly pending As New List(Of Object())
    ''' <summary>
    ''' Modal forms already handled, by an Expect answer or by the watch, so that a form still
    ''' closing is not handled a second time.
    ''' </summary>
    Private ReadOnly answered As New List(Of Form)
    ''' <summary>
    ''' The type name and caption of each modal form no test expected; AssertAnswered fails while
    ''' this list holds anything.
    ''' </summary>
    Private ReadOnly unexpected As New List(Of String)

    Public Sub New()
        ' Restores the Enterprise licence on every test; the database session and the repository
        ' lists are set up only by the first call.
        Client.Start()
        ' Any other modal form is closed and counted against the test, so that none can hang it.
        Dim watch As New Timer With {.Interval = 500}
        ' A WinForms timer ticks on the test thread, so this check only runs while the test pumps
        ' messages, as inside ShowDialog or Application.DoEvents.
        AddHandler watch.Tick, Sub()
                                   ' The forms are copied first because closing one inside the
                                   ' loop changes Application.OpenForms.
                                   For Each f As Form In New ArrayList(Application.OpenForms)
                                       ' A form whose type name is still pending is left to its
                                       ' Expect timer even before that timer ticks, so an expected
                                       ' dialog is not closed here as unexpected.
                                       If f.Visible AndAlso f.Modal AndAlso Not answered.Contains(f) AndAlso Not pending.Exists(Function(p) p(0).Equals(f.GetType().Name)) Then
                                           answered.Add(f)
                                           unexpected.Add(f.GetType().Name & ": " & f.Text)
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timers.Add(watch)
        watch.Start()
    End Sub

    ''' <summary>
    ''' Disposing the timers first keeps them from acting on the forms disposed next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each t As Timer In timers
            t.Dispose()
        Next
        For Each f As Form In hosts
            f.Dispose()
        Next
        ' Client.Start is called again to put the licence back to Enterprise after a test such as
        ' the Express one changes it; the session is not set up again because started is already
        ' True.
        Client.Start()
    End Sub

#Region " Helpers "

    Private Function Host(ByVal m As Control) As Control
        ' The host is a plain non-modal form, so the watch and the Expect timers leave it alone.
        Dim f As New Form With {.Size = New Size(1000, 700)}
        m.Dock = DockStyle.Fill
        f.Controls.Add(m)
        f.Show()
        ' Lets the shown form and its control handle Load and layout before the test reads them.
        Application.DoEvents()
        hosts.Add(f)
        Return m
    End Function

    ''' <summary>
    ''' Answers the next modal form of that type once it shows. A timer of its own serves each
    ''' dialog, so that a dialog opened while another is answered is answered too.
    ''' </summary>
    Private Sub Expect(ByVal typeName As String, ByVal answer As Action(Of Form))
        ' A new array each time, so even two expectations of the same type name are distinct
        ' objects.
        Dim entry As Object() = {typeName}
        pending.Add(entry)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Only the oldest pending entry of this type name may answer. For
                               ' example, a Delete test queues Yes then OK for MessageBoxForm; the
                               ' OK timer returns here until the Yes entry is removed.
                               If Not pending.Find(Function(p) p(0).Equals(typeName)) Is entry Then Return
                               For Each f As Form In New ArrayList(Application.OpenForms)
                                   If f.Visible AndAlso f.Modal AndAlso f.GetType().Name = typeName AndAlso Not answered.Contains(f) Then
                                       ' Stopped before answering, because the answer may open
                                       ' another modal dialog and pump messages, during which this
                                       ' timer would otherwise tick again and find the same form.
                                       t.Stop()
                                       answered.Add(f)
                                       ' Removing the entry before the answer runs makes the next
                                       ' entry of the same type the oldest, so a dialog that the
                                       ' answer itself opens can be served.
                                       pending.Remove(entry)
                                       ' The answer runs inside the dialog's own message loop, so
                                       ' it can set fields, click buttons and close the dialog as
                                       ' a user would.
                                       answer(f)
                                       Return
                                   End If
                               Next
                           End Sub
        timers.Add(t)
        t.Start()
    End Sub

    ''' <summary>
    ''' Each expected dialog showed, and no other.
    ''' </summary>
    Private Sub AssertAnswered()
        ' Any modal form the watch had to close makes the test fail here.
        Assert.Empty(unexpected)
        ' An entry left pending means its dialog never showed.
        Assert.Empty(pending)
    End Sub

    Private Shared Sub ClickButton(ByVal f As Control, ByVal text As String)
        ' Only direct children of the form are searched; a button nested in a panel is not found.
        For Each c As Control In New ArrayList(f.Controls)
            ' Ampersands are dropped before comparing, so a caption with a mnemonic such as "&Yes"
            ' matches "Yes".
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then
                CType(c, Button).PerformClick()
                Return
            End If
        Next
        Throw New Exception("no button " & text)
    End Sub

    ''' <summary>
    ''' Clicks the first placed tool of that key in the form's toolbars and menus.
    ''' </summary>
    Private Shared Function ClickTool(ByVal c As Control, ByVal key As String) As Boolean
        ' Depth first: a toolbar's items are tried before the controls nested in it, and the first
        ' match ends the search.
        If TypeOf c Is ToolStrip AndAlso ClickTool(CType(c, ToolStrip).Items, key) Then Return True
        For Each child As Control In c.Controls
            If ClickTool(child, key) Then Return True
        Next
        Return False
    End Function

    Private Shared Function ClickTool(ByVal items As ToolStripItemCollection, ByVal key As String) As Boolean
        For Each item As ToolStripItem In items
            ' The tool key is read from the item's Tag; items whose Tag is not a ToolBase are
            ' skipped but their drop-downs are still searched.
            Dim tool As Infragistics.Win.UltraWinToolbars.ToolBase = TryCast(item.Tag, Infragistics.Win.UltraWinToolbars.ToolBase)
            If tool IsNot Nothing AndAlso tool.Key = key Then
                item.PerformClick()
                Return True
            End If
            ' Drop-down items are searched as well, so commands under a menu are found.
            If TypeOf item Is ToolStripDropDownItem AndAlso ClickTool(CType(item, ToolStripDropDownItem).DropDownItems, key) Then Return True
        Next
        ' False when no item of that key exists; the tests here do not check the result.
        Return False
    End Function

    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        ' Calls the protected On… method of the control by reflection, which raises the event as
        ' user input would, without sending a window message.
        c.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>
    ''' A guest stored and listed, as the profile stores a new guest.
    ''' </summary>
    Private Shared Function NewGuest(ByVal first As String, ByVal last As String) As Pelvanix.Concept.Objects.Guests.Guest
        Dim g As New Pelvanix.Concept.Objects.Guests.Guest
        g.FirstName = first
        g.LastName = last
        ' The stored display form is "Last, First", e.g. "Listaa, Abe" for Abe Listaa.
        g.DisplayAs = last & ", " & first
        g.Save()
        ' Added to the shared list so a Guest Explorer made afterwards lists the guest without
        ' reloading.
        Repository.GuestCollection.Add(g)
        Return g
    End Function

    ''' <summary>
    ''' The guest as stored: read by a new session on the same database (Nothing once deleted).
    ''' </summary>
    Private Shared Function Stored(ByVal oid As Guid) As Pelvanix.Concept.Objects.Guests.Guest
        ' A separate session keeps its own object cache, so the guest is read back from the
        ' database rather than taken from the objects the default session holds in memory.
        Dim fresh As New DevExpress.Xpo.Session
        fresh.ConnectionString = DevExpress.Xpo.Session.DefaultSession.ConnectionString
        ' Filters on Oid equal to the key and returns the first match.
        For Each g As Pelvanix.Concept.Objects.Guests.Guest In fresh.GetObjects(fresh.GetClassInfo(GetType(Pelvanix.Concept.Objects.Guests.Guest)), New DevExpress.Xpo.BinaryOperator("Oid", oid), Nothing, Nothing, False)
            Return g
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Counts the entries that are this very object in the list the explorer binds; the lookup
    ''' tests read the effect of their filter through it, and a duplicated entry counts twice.
    ''' </summary>
    Private Shared Function Listed(ByVal g As Object) As Integer
        Dim n As Integer
        For Each o As Object In Repository.GuestDataAdapter
            If o Is g Then n += 1
        Next
        Return n
    End Function

    Private Shared Function Ask(ByVal request As String) As String
        ' Starts the listener on first use only; a background thread does not keep the test
        ' process alive when the run ends.
        If Not listening Then
            Dim listener As New Threading.Thread(AddressOf AsynchronousSocketListener.StartListening)
            listener.IsBackground = True
            listener.Start()
            listening = True
        End If
        ' The listener address comes from the test assembly's app settings under that key.
        Dim address As Net.IPAddress = Net.IPAddress.Parse(System.Configuration.ConfigurationSettings.AppSettings("Pelvanix.Concept.Client.AsynchronousSocketListener"))
        Using client As New Net.Sockets.TcpClient
            ' Up to 50 tries 100 ms apart, about five seconds, since the listener thread may not
            ' have bound the port yet; if every try fails, GetStream below throws and the test
            ' fails.
            For attempt As Integer = 1 To 50
                Try
                    client.Connect(address, 11000)
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            ' The request is sent as UTF-8 with "<EOF>" appended as its end marker.
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(request & "<EOF>")
            client.GetStream().Write(bytes, 0, bytes.Length)
            ' ReadToEnd returns once the listener closes the connection, so the result is the
            ' whole reply.
            Return New IO.StreamReader(client.GetStream(), Text.Encoding.UTF8).ReadToEnd()
        End Using
    End Function

#End Region

#Region " Home page "

    <Fact()> Public Sub HomePageShowsTodayAndATip()
        Dim home As HomePage = Host(New HomePage)
        ' The date text is compared in the current culture's names for day and month.
        Assert.Equal(Date.Today.ToString("dddd, MMMM dd, yyyy"), home.lblTodaysDate.Text)
        Assert.NotEqual("", home.lblTipOfTheDay.Text)
    End Sub

    ''' <summary>
    ''' Exit leaves the profile without storing the guest typed in.
    ''' </summary>
    <Fact()> Public Sub HomePageNewGuestAndNewBookingOpenTheirDialogs()
        ' The booking statuses and the sample venue the booking dialog needs, as MainForm_Load seeds them.
        Dim shell As MainForm = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(MainForm)), MainForm)
        ' The form is made without running any constructor, so it has neither licence check nor
        ' window; suppressing its finalizer keeps the Form finalizer from running on that empty
        ' object.
        GC.SuppressFinalize(shell)
        shell.CheckForFiles()
        Dim home As HomePage = Host(New HomePage)
        Dim typed As Pelvanix.Concept.Objects.Guests.Guest = Nothing
        ' Registered before the call because DoNewGuest shows the profile modally and returns only
        ' after it is answered.
        Expect("Profile", Sub(f)
                              Dim p As Guests.Forms.Profile = f
                              p.txtFullName.Text = "Otto Exit"
                              typed = p.Guest
                              ClickTool(p, "Exit")
                          End Sub)
        home.DoNewGuest(Nothing, Nothing, EventArgs.Empty)
        ' Setting DialogResult on a modal form closes it.
        Expect("BookingDialog", Sub(f) f.DialogResult = DialogResult.Cancel)
        home.DoNewBooking(Nothing, Nothing, EventArgs.Empty)
        AssertAnswered()
        ' An Oid of Guid.Empty and no entry in the list show that the typed guest was neither
        ' stored nor listed.
        Assert.Equal(Guid.Empty, typed.Oid)
        Assert.Equal(0, Listed(typed))
    End Sub

#End Region

#Region " Guest Explorer "

    <Fact()> Public Sub ExplorerListsTheStoredGuestsByNameAndExpressTurnsFilteringOff()
        Dim b As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Bea", "Listbb")
        Dim a As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Abe", "Listaa")
        ' Reloading lists both guests in the order the repository loads them rather than the order
        ' of NewGuest, which added Bea first.
        Repository.LoadGuests()
        ' The Express licence is set before the explorer is made, so the explorer sets up its grid
        ' under that edition.
        Client.Start("Express")
        Dim explorer As GuestExplorer = Host(New GuestExplorer)
        Dim shown As New List(Of String)
        For Each g As Pelvanix.Concept.Objects.Guests.Guest In CType(explorer.gridGuests.DataSource, IEnumerable)
            shown.Add(g.DisplayAs)
        Next
        ' Abe's entry must be present and come before Bea's, since "Listaa, Abe" sorts before
        ' "Listbb, Bea".
        Assert.True(shown.IndexOf("Listaa, Abe") >= 0 AndAlso shown.IndexOf("Listaa, Abe") < shown.IndexOf("Listbb, Bea"))
        Assert.Equal(DevExpress.Data.ColumnSortOrder.Ascending, explorer.gcName.SortOrder)
        Assert.False(explorer.GridView1.OptionsCustomization.AllowFilter)
        Assert.False(explorer.GridView1.OptionsCustomization.AllowGroup)
        Assert.False(explorer.GridView1.OptionsView.ShowGroupPanel)
    End Sub

    <Fact()> Public Sub DoubleClickOpensTheProfileOfTheGuest()
        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Dora", "Dblclick")
        Dim explorer As GuestExplorer = Host(New GuestExplorer)
        ' Searches the ID column from row 0 for the guest's key and gives its row handle.
        Dim handle As Integer = explorer.GridView1.LocateByValue(0, explorer.gcId, guest.Oid)
        explorer.GridView1.FocusedRowHandle = handle
        Application.DoEvents()
        Dim y As Integer = 0
        ' Scans down the grid in 2-pixel steps at x = 30 until the hit test reports the focused
        ' row; the test fails once y passes the grid's height.
        While explorer.GridView1.CalcHitInfo(New Point(30, y)).RowHandle <> handle
            y += 2
            Assert.True(y < explorer.gridGuests.Height, "row not shown")
        End While
        ' The cursor is placed on that row, so a handler that hit-tests the cursor position finds
        ' it.
        Cursor.Position = explorer.gridGuests.PointToScreen(New Point(30, y))
        Dim opened As Object = Nothing
        Expect("Profile", Sub(f)
                              opened = CType(f, Guests.Forms.Profile).Guest
                              ClickTool(f, "Exit")
                          End Sub)
        Raise(explorer.gridGuests, "OnDoubleClick", EventArgs.Empty)
        AssertAnswered()
        ' The profile gets the listed object itself, not another instance of the same guest.
        Assert.Same(guest, opened)
    End Sub

    ''' <summary>
    ''' A new guest is stored and listed; saving it again as an existing guest stores the change
    ''' and leaves it listed once.
    ''' </summary>
    <Fact()> Public Sub NewGuestIsStoredAndListedOnceEvenWhenSavedAgain()
        Dim explorer As GuestExplorer = Host(New GuestExplorer)
        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = Nothing
        Expect("Profile", Sub(f)
                              Dim p As Guests.Forms.Profile = f
                              p.txtFullName.Text = "Nora Quill"
                              guest = p.Guest
                              ClickTool(p, "Save")
                          End Sub)
        explorer.DoNewGuest(Nothing, Nothing, EventArgs.Empty)
        AssertAnswered()
        ' The full name typed as "Nora Quill" is stored as "Quill, Nora".
        Assert.Equal("Quill, Nora", Stored(guest.Oid).DisplayAs)
        Assert.Equal(1, Listed(guest))

        ' A second profile on the guest now stored, opened as an existing guest.
        Dim again As New Guests.Forms.Profile(guest)
        Expect("Profile", Sub(f)
                              CType(f, Guests.Forms.Profile).txtNote.Text = "Saved again"
                              ClickTool(f, "Save")
                          End Sub)
        ' Save ends the dialog with OK.
        Assert.Equal(DialogResult.OK, again.ShowDialog())
        AssertAnswered()
        Assert.Equal("Saved again", Stored(guest.Oid).Note)
        Assert.Equal(1, Listed(guest))
    End Sub

    <Fact()> Public Sub DeleteAsksTwiceAndRemovesTheGuest()
        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Dirk", "Deleted")
        Dim explorer As GuestExplorer = Host(New GuestExplorer)
        ' The focused row is the guest that Delete acts on.
        explorer.GridView1.FocusedRowHandle = explorer.GridView1.LocateByValue(0, explorer.gcId, guest.Oid)
        ' Two message boxes are queued in order: Yes answers the confirmation and OK the notice
        ' that follows it.
        Expect("MessageBoxForm", Sub(f) ClickButton(f, "Yes"))
        Expect("MessageBoxForm", Sub(f) ClickButton(f, "OK"))
        explorer.DoDeleteGuest(Nothing, Nothing, EventArgs.Empty)
        AssertAnswered()
        Assert.Equal(0, Listed(guest))
        Assert.Null(Stored(guest.Oid))
    End Sub

    <Fact()> Public Sub PrintPreviewsTheGuestList()
        NewGuest("Pia", "Printed")
        Dim explorer As GuestExplorer = Host(New GuestExplorer)
        Dim pages As Integer
        ' The type name "Form" matches only a plain Form; the preview's FlowLayoutPanel holds one
        ' control per page, which is counted before the form is closed.
        Expect("Form", Sub(f)
                           For Each c As Control In f.Controls
                               If TypeOf c Is FlowLayoutPanel Then pages = c.Controls.Count
                           Next
                           f.Close()
                       End Sub)
        explorer.DoPrint(Nothing, Nothing, EventArgs.Empty)
        AssertAnswered()
        Assert.True(pages > 0)
    End Sub

    ''' <summary>
    ''' The lookup pane filters the chosen column by prefix (the telephone column by its digits);
    ''' hiding the pane shows every guest again.
    ''' </summary>
    <Fact()> Public Sub LookupFiltersTheChosenColumnByPrefix()
        Dim prefix As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Quinn", "Prefix")
        ' "Xprefix, Ann" contains "Prefix" but does not start with it, so a prefix search leaves
        ' it out.
        Dim inner As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Ann", "Xprefix")
        Dim phone As New Pelvanix.Concept.Objects.Guests.Telephone
        phone.Label = "Home"
        ' Stored as digits only while DisplayAs has a dash, so a search on "5550147" matches the
        ' digits.
        phone.PhoneNumber = "5550147"
        phone.DisplayAs = "555-0147"
        inner.TelephoneCollection.Add(phone)
        inner.DefaultTelephone = phone
        inner.Save()
        Dim explorer As GuestExplorer = Host(New GuestExplorer)
        ' The first call shows the lookup pane; the later call at the end hides it again.
        explorer.DoGuestLookup(Nothing, Nothing, EventArgs.Empty)
        explorer.cmbSearchField.Text = "Name"
        explorer.txtSearch.EditValue = "Prefix"
        Assert.Equal(1, Listed(prefix))
        Assert.Equal(0, Listed(inner))
        ' The text is cleared before the column changes, so no search on Telephone runs with the
        ' old name text.
        explorer.txtSearch.EditValue = ""
        explorer.cmbSearchField.Text = "Telephone"
        explorer.txtSearch.EditValue = "5550147"
        Assert.Equal(1, Listed(inner))
        explorer.DoGuestLookup(Nothing, Nothing, EventArgs.Empty)
        Assert.Equal(1, Listed(prefix))
        Assert.Equal(1, Listed(inner))
    End Sub

    ''' <summary>
    ''' A search text with an apostrophe, as in a surname like O'Neil, finds the name.
    ''' </summary>
    <Fact()> Public Sub LookupFindsANameWithAnApostrophe()
        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Mary", "O'Lookup")
        Dim explorer As GuestExplorer = Host(New GuestExplorer)
        explorer.DoGuestLookup(Nothing, Nothing, EventArgs.Empty)
        explorer.cmbSearchField.Text = "Last Name"
        explorer.txtSearch.EditValue = "O'Look"
        ' Counted while the pane is still shown, because hiding it clears the filter; hiding it
        ' before the assert leaves no filter on the shared list for later tests.
        Dim found As Integer = Listed(guest)
        explorer.DoGuestLookup(Nothing, Nothing, EventArgs.Empty)
        Assert.Equal(1, found)
    End Sub

    ''' <summary>
    ''' After a lookup the grid focuses a guest it shows, also when a search before it (a name
    ''' typed while the lookup is on its first column, ID) showed none; Delete removes that guest.
    ''' </summary>
    <Fact()> Public Sub DeleteAfterALookupRemovesTheGuestFound()
        Dim found As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Lena", "Lookedup")
        Dim explorer As GuestExplorer = Host(New GuestExplorer)
        explorer.DoGuestLookup(Nothing, Nothing, EventArgs.Empty)
        ' Typed while the search column is still ID, so this search shows no guest.
        explorer.txtSearch.EditValue = "Lookedup"
        explorer.txtSearch.EditValue = ""
        explorer.cmbSearchField.Text = "Name"
        explorer.txtSearch.EditValue = "Lookedup"
        Expect("MessageBoxForm", Sub(f) ClickButton(f, "Yes"))
        Expect("MessageBoxForm", Sub(f) ClickButton(f, "OK"))
        explorer.DoDeleteGuest(Nothing, Nothing, EventArgs.Empty)
        ' Hiding the pane clears the filter of the shared guest list.
        explorer.DoGuestLookup(Nothing, Nothing, EventArgs.Empty)
        AssertAnswered()
        Assert.Null(Stored(found.Oid))
    End Sub

#End Region

#Region " Profile "

    ''' <summary>
    ''' Every field the profile edits is stored, the names through CheckName, a key date through
    ''' KeyDateEdit.
    ''' </summary>
    <Fact()> Public Sub ProfileStoresWhatItEdits()
        Dim profile As New Guests.Forms.Profile
        Expect("Profile", Sub(f)
                              ' Opens CheckName while the Profile answer is still running;
                              ' CheckName's own Expect timer answers it inside that nested modal
                              ' loop, and the same holds for KeyDateEdit.
                              profile.btnName.PerformClick()
                              ' The second line is read as "City, State, Zip", which gives the
                              ' City "Oak Park" checked below.
                              profile.txtAddress.Text = "5 Elm Street" & vbCrLf & "Oak Park, IL, 60301"
                              profile.chkDefaultAddress.CheckState = CheckState.Checked
                              profile.txtTelephone.Text = "(555) 010-2030"
                              profile.txtEmail.Text = "greta@example.org"
                              profile.cmbCcType.Text = "Visa"
                              profile.txtCcNumber.Text = "4111111111111111"
                              profile.txtMemberNumber.Text = "M-17"
                              profile.txtPrefMeal.Text = "Fish"
                              ' Raises the link click with the label's first link, as clicking it
                              ' does.
                              Raise(profile.lnkKeyDateAdd, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(profile.lnkKeyDateAdd.Links(0)))
                              ClickTool(profile, "Save")
                          End Sub)
        Expect("CheckName", Sub(f)
                                Dim n As CheckName = f
                                n.cmbTitle.Text = "Dr."
                                n.txtFirst.Text = "Greta"
                                n.txtMiddle.Text = "Maria"
                                n.txtLast.Text = "Field"
                                n.btnOk.PerformClick()
                            End Sub)
        Expect("KeyDateEdit", Sub(f)
                                  Dim k As KeyDateEdit = f
                                  k.txtTitle.Text = "Anniversary"
                                  k.btnOk.PerformClick()
                              End Sub)
        Assert.Equal(DialogResult.OK, profile.ShowDialog())
        AssertAnswered()

        Dim g As Pelvanix.Concept.Objects.Guests.Guest = Stored(profile.Guest.Oid)
        ' Title, first, middle and last names are joined with spaces.
        Assert.Equal("Dr. Greta Maria Field", g.FullName)
        Assert.Equal("Oak Park", g.DefaultAddress.City)
        ' The telephone typed as "(555) 010-2030" is stored as its digits alone.
        Assert.Equal("5550102030", CType(g.TelephoneCollection(0), Pelvanix.Concept.Objects.Guests.Telephone).PhoneNumber)
        Assert.Equal("greta@example.org", CType(g.EmailCollection(0), Pelvanix.Concept.Objects.Guests.Email).Address)
        Assert.Equal("4111111111111111", CType(g.CreditCardCollection(0), Pelvanix.Concept.Objects.Guests.CreditCard).Number)
        Assert.Equal("Anniversary", CType(g.KeyDatesCollection(0), Pelvanix.Concept.Objects.Guests.KeyDate).Description)
        Assert.Equal("M-17", g.MemberNumber)
        Assert.Equal("Fish", g.Preference.Food)
    End Sub

    ''' <summary>
    ''' A changed address left incomplete asks CheckAddress; cancelling it keeps the profile open
    ''' and stores nothing.
    ''' </summary>
    <Fact()> Public Sub SaveStopsWhenTheAddressCheckIsCancelled()
        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Cora", "Cancelled")
        Dim home As New Pelvanix.Concept.Objects.Guests.Address
        home.Label = "Home"
        home.Street = "1 Main Street"
        home.City = "Town"
        home.State = "ST"
        home.Zip = "12345"
        guest.AddressCollection.Add(home)
        guest.Save()
        Dim profile As New Guests.Forms.Profile(guest)
        Dim stayed As Boolean
        Expect("Profile", Sub(f)
                              profile.txtNote.Text = "Not stored"
                              ' A street with no city, state or zip leaves the address incomplete,
                              ' which makes Save show CheckAddress.
                              profile.txtAddress.Text = "2 Other Street"
                              ClickTool(profile, "Save")
                              ' Read after Save returns: the profile is still shown and has no
                              ' DialogResult, so it was not closed.
                              stayed = profile.Visible AndAlso profile.DialogResult = DialogResult.None
                              ClickTool(profile, "Exit")
                          End Sub)
        Expect("CheckAddress", Sub(f) CType(f, CheckAddress).btnCancel.PerformClick())
        profile.ShowDialog()
        AssertAnswered()
        Assert.True(stayed)
        ' The guest was stored with no note, so a Null note shows that nothing was saved.
        Assert.Null(Stored(guest.Oid).Note)
    End Sub

    <Fact()> Public Sub LogActivityStoresTheActivityAndUpdatesTheGuest()
        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Lars", "Logged")
        Dim profile As New Guests.Forms.Profile(guest)
        Expect("Profile", Sub(f)
                              ' The Activity History tab is chosen first, as a user does.
                              Dim page As Control = profile.btnLogActivity
                              ' Walks up the parents from the button to the tab page that holds
                              ' it.
                              Do Until TypeOf page Is TabPage
                                  page = page.Parent
                              Loop
                              CType(page.Parent, TabControl).SelectedTab = page
                              profile.btnLogActivity.PerformClick()
                              ClickTool(profile, "Exit")
                          End Sub)
        Expect("LogActivity", Sub(f)
                                  Dim l As LogActivity = f
                                  l.txtAmountSpent.Text = "12.5"
                                  l.txtPointsEarned.Text = "3"
                                  l.btnLog.PerformClick()
                              End Sub)
        profile.ShowDialog()
        AssertAnswered()
        Dim g As Pelvanix.Concept.Objects.Guests.Guest = Stored(guest.Oid)
        ' The amount typed as "12.5" and the points "3" are stored on the guest.
        Assert.Equal(12.5, g.AmountSpent)
        Assert.Equal(3, g.PointsBalance)
        Assert.Equal(1, g.ActivityCollection.Count)
    End Sub

    ''' <summary>
    ''' An amount that is not a number is refused with a message; the dialog stays open and logs
    ''' nothing.
    ''' </summary>
    <Fact()> Public Sub LogActivityRefusesAnAmountThatIsNotANumber()
        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Nina", "Numeral")
        Dim log As New LogActivity(guest)
        ' Shown non-modally and put in hosts so Dispose disposes it; only the message box it
        ' raises is modal.
        hosts.Add(log)
        log.Show()
        log.txtAmountSpent.Text = "ten"
        Expect("MessageBoxForm", Sub(f) ClickButton(f, "OK"))
        log.btnLog.PerformClick()
        AssertAnswered()
        Assert.Equal(DialogResult.None, log.DialogResult)
        Assert.Equal(0, guest.ActivityCollection.Count)
    End Sub

    ''' <summary>
    ''' The card number check (Luhn) doubles every second digit from the right: valid numbers of
    ''' 16 and of 15 digits pass.
    ''' </summary>
    <Fact()> Public Sub CardCheckPassesValidNumbersOfEitherLength()
        ' ValidateCC is private, so it is reached by reflection.
        Dim check As Reflection.MethodInfo = GetType(Guests.Forms.Profile).GetMethod("ValidateCC", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using profile As New Guests.Forms.Profile
            ' By Luhn, 4111111111111111 gives eight undoubled 1s (8) and seven doubled 1s plus the
            ' doubled 4 (14 + 8 = 22), a sum of 30, which divides by 10.
            Assert.True(check.Invoke(profile, New Object() {"4111111111111111"}))
            ' The 15-digit 378282246310005 gives 33 from its undoubled digits and 27 from its
            ' doubled ones (the 7 doubles to 14, counted as 5), a sum of 60.
            Assert.True(check.Invoke(profile, New Object() {"378282246310005"}))
        End Using
    End Sub

#End Region

#Region " Socket "

    <Fact()> Public Sub SocketListsAtMostTenGuestsOfTheFilterAsLightXml()
        ' Eleven matching guests, one more than the reply may hold, so the limit of ten shows.
        For i As Integer = 1 To 11
            NewGuest("Guest" & i, "Socklist")
        Next
        Dim reply As New Xml.XmlDocument
        ' The parameter is an XPO criteria string selecting display names that start with
        ' "Socklist".
        reply.LoadXml(Ask("<FUNCTION>GuestList<PARAMS>[DisplayAs] LIKE 'Socklist*'</PARAMS>"))
        Assert.Equal(10, reply.SelectNodes("/GuestCollection/Guest").Count)
        Assert.StartsWith("Socklist, Guest", reply.SelectSingleNode("//DisplayAsName").InnerText)
        ' The light list carries DisplayAsName but no FirstName.
        Assert.Null(reply.SelectSingleNode("//FirstName"))
    End Sub

    <Fact()> Public Sub SocketAnswersTheDetailOfAGuest()
        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Dag", "Detail")
        Dim reply As New Xml.XmlDocument
        reply.LoadXml(Ask("<FUNCTION>GuestDetail<PARAMS>" & guest.Oid.ToString() & "</PARAMS>"))
        Assert.Equal("Dag", reply.SelectSingleNode("/Guest/FirstName").InnerText)
    End Sub

    <Fact()> Public Sub SocketSavesNewAndExistingGuests()
        ' A new name on each run, so exactly one stored guest matches even on a database kept from
        ' earlier runs.
        Dim name As String = "Socknew, " & Guid.NewGuid().ToString("N")
        ' An OID of Guid.Empty asks for a new guest.
        Assert.Equal("<MSG>OK</MSG>", Ask("<FUNCTION>SaveGuest<PARAMS><Guest><OID>" & Guid.Empty.ToString() & "</OID><DisplayAsName>" & name & "</DisplayAsName></Guest></PARAMS>"))
        Dim fresh As New DevExpress.Xpo.Session
        fresh.ConnectionString = DevExpress.Xpo.Session.DefaultSession.ConnectionString
        Assert.Equal(1, fresh.GetObjects(fresh.GetClassInfo(GetType(Pelvanix.Concept.Objects.Guests.Guest)), New DevExpress.Xpo.BinaryOperator("DisplayAs", name), Nothing, Nothing, False).Count)

        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Sven", "Sockold")
        ' The key of a stored guest asks for that guest to be updated, here its notes.
        Assert.Equal("<MSG>OK</MSG>", Ask("<FUNCTION>SaveGuest<PARAMS><Guest><OID>" & guest.Oid.ToString() & "</OID><Notes>From the socket</Notes></Guest></PARAMS>"))
        Assert.Equal("From the socket", Stored(guest.Oid).Note)
    End Sub

    <Fact()> Public Sub SocketAnswersAnythingElseWithAnError()
        Assert.Equal("<MSG>Error!</MSG>", Ask("<FUNCTION>GuestDelete<PARAMS>x</PARAMS>"))
        ' Both an unknown function and a key that is not a Guid are answered with the error
        ' message.
        Assert.Equal("<MSG>Error!</MSG>", Ask("<FUNCTION>GuestDetail<PARAMS>not a key</PARAMS>"))
    End Sub

    ''' <summary>
    ''' Accented text is stored and answered as sent, also where a character spans two reads.
    ''' </summary>
    <Fact()> Public Sub SocketKeepsAccentedText()
        Dim guest As Pelvanix.Concept.Objects.Guests.Guest = NewGuest("Renée", "Sockaccent")
        ' Each é takes two bytes in UTF-8, so 600 of them make over 1200 bytes, enough for a read
        ' boundary to fall inside a character.
        Dim note As String = "Crème " & New String("é"c, 600)
        Assert.Equal("<MSG>OK</MSG>", Ask("<FUNCTION>SaveGuest<PARAMS><Guest><OID>" & guest.Oid.ToString() & "</OID><Notes>" & note & "</Notes></Guest></PARAMS>"))
        Assert.Equal(note, Stored(guest.Oid).Note)
        Dim reply As New Xml.XmlDocument
        reply.LoadXml(Ask("<FUNCTION>GuestDetail<PARAMS>" & guest.Oid.ToString() & "</PARAMS>"))
        Assert.Equal("Renée", reply.SelectSingleNode("/Guest/FirstName").InnerText)
    End Sub

#End Region

#Region " ReservationPro import "

    ''' <summary>
    ''' File > Import > ReservationPro Database... opens the import wizard on the main window's thread.
    ''' </summary>
    <Fact()> Public Sub ImportWizardOpensOnTheMainWindowsThread()
        ' Made without MainForm's own constructor, which checks the licence; Form's parameterless
        ' constructor then sets it up as an empty window.
        Dim shell As MainForm = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(MainForm)), MainForm)
        GC.SuppressFinalize(shell)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(shell, Nothing)
        shell.Show()
        ' A nullable value tells "not answered yet" apart from False.
        Dim onMainThread As Boolean? = Nothing
        Expect("Import", Sub(f)
                             onMainThread = Not f.InvokeRequired
                             ' BeginInvoke posts the close to the wizard's own thread, so it runs
                             ' after the answer returns.
                             f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                         End Sub)
        ' The toolbar handler is private, so it is invoked by reflection with Nothing as sender
        ' and arguments.
        GetType(MainForm).GetMethod("tbBtnImportAddressBook_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(shell, New Object() {Nothing, Nothing})
        Dim until As Date = Date.Now.AddSeconds(10)
        ' Pumps messages for up to 10 seconds so the Expect timer can tick on this thread.
        While Not onMainThread.HasValue AndAlso Date.Now < until
            Application.DoEvents()
        End While
        shell.Hide()
        Assert.True(onMainThread)
    End Sub

    ''' <summary>
    ''' The wizard's import thread, on a ReservationPro database of one guest, imports the guest and
    ''' shows its progress and the Close button with the check .NET makes under a debugger turned on.
    ''' </summary>
    <Fact()> Public Sub ImportThreadShowsItsProgressThroughTheWizardsThread()
        Dim import As New Import(Nothing)
        hosts.Add(import)
        import.Show()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' Fills the wizard's private data set as reading a ReservationPro database would.
        Dim data As DataSet = GetType(Import).GetField("dsReservationPro", flags).GetValue(import)
        Dim guests As DataTable = data.Tables.Add("Guests")
        For Each column As String In New String() {"ID", "LastName", "FirstName", "AreaCode", "Telephone", "Email", "HomeAddress1", "City", "State", "Country", "Zip", "Additional Note"}
            guests.Columns.Add(column)
        Next
        ' Only ID, LastName and FirstName are given; the other columns stay DBNull.
        guests.Rows.Add(1, "Wizardimport", "Ida")
        ' An empty Reservations table, so only the guest is imported.
        data.Tables.Add("Reservations")
        Dim failure As Exception = Nothing
        Dim worker As New Threading.Thread(Sub()
                                               Try
                                                   ' ImportData runs on a worker thread as it does in
                                                   ' the wizard; any exception is kept so the test
                                                   ' fails on the test thread rather than losing it on
                                                   ' the worker.
                                                   GetType(Import).GetMethod("ImportData", flags).Invoke(import, Nothing)
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                           End Sub)
        ' Turned on so that a control touched from the worker throws, as it does under a debugger;
        ' the Finally block turns it off again for the other tests.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            worker.Start()
            While worker.IsAlive
                ' Pumping messages lets calls the worker marshals onto the wizard's thread run;
                ' without it such a call would block the worker and the loop would not end.
                Application.DoEvents()
            End While
        Finally
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
        Assert.Null(failure)
        Assert.Equal("Close", import.btnCancel.Text)
        ' One guest of one gives "1 of 1" and 100%.
        Assert.Equal("Status: Importing Guest 1 of 1 (100% Complete)", import.lblStatus.Text)
        Dim listed As Integer
        ' Counts by last name in the shared list, so the imported guest is found as a distinct
        ' listed object.
        For Each g As Pelvanix.Concept.Objects.Guests.Guest In Repository.GuestCollection
            If g.LastName = "Wizardimport" Then listed += 1
        Next
        Assert.Equal(1, listed)
    End Sub

#End Region

End Class
