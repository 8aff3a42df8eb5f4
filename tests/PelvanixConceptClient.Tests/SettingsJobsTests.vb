''' <summary>
''' The settings, configuration and error-report jobs, each on a database of
''' its own holding the venue MainForm seeds. The Settings dialog and the dialogs it opens are driven
''' as a user drives them; what OK stores is read back by a new session.
''' </summary>
Public Class SettingsJobsTests
    Implements IDisposable

    ''' <summary>
    ''' The default session the client had before this test; Dispose puts it back, so that later
    ''' tests work on the shared database again and not on this test's own catalog.
    ''' </summary>
    Private ReadOnly clientSession As DevExpress.Xpo.Session
    ''' <summary>
    ''' Connection string of this test's own database, built once in the constructor and used by
    ''' every Reload, by the second session in FailedSaveIsShownAndTheDialogStaysOpen, and written
    ''' into Client.xml for the client's domain.
    ''' </summary>
    Private ReadOnly connection As String
    ''' <summary>
    ''' Shared because the timer handlers that set it run inside Shared helpers; Answer resets it to
    ''' Nothing first, so Nothing after a click means no message box was shown.
    ''' </summary>
    Private Shared lastBox As String

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a new catalog, seeded the same
    ''' way, and no test sees another's edits.
    ''' </summary>
    Public Sub New()
        Client.Start()
        clientSession = DevExpress.Xpo.Session.DefaultSession
        ' The builder starts from the client's own connection string, so the server and
        ' credentials are kept and only the catalog changes.
        Dim builder As New System.Data.SqlClient.SqlConnectionStringBuilder(clientSession.ConnectionString)
        ' The "N" format gives 32 hex digits with no hyphens, so the catalog is named "Settings"
        ' followed by those digits and differs for each test.
        builder.InitialCatalog = "Settings" & Guid.NewGuid().ToString("N")
        ' Setting the retry count to zero turns off reconnecting after an idle connection fails,
        ' so a dropped connection fails at once instead of being retried.
        builder.ConnectRetryCount = 0
        connection = builder.ConnectionString
        ' Reload must come first, because Seed adds to Repository.LocationCollection, which has to
        ' be loaded from the new, empty catalog before anything is added to it.
        Reload()
        Seed()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Client.Start is called with no edition, as the constructor calls it, after tests that
        ' started it with an edition name.
        Client.Start()
        DevExpress.Xpo.Session.DefaultSession = clientSession
        ' Locations are reloaded from the restored session, so the repository no longer holds this
        ' test's objects.
        Repository.LoadLocations()
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' A new session on the test's database, with the locations loaded as MainForm_Load loads them.
    ''' </summary>
    Private Sub Reload()
        ' A new session has its own object cache, so objects loaded earlier are not reused and
        ' only what was stored is read. That is how the tests check that OK stored their edits.
        DevExpress.Xpo.Session.DefaultSession = New DevExpress.Xpo.Session()
        DevExpress.Xpo.Session.DefaultSession.ConnectionString = connection
        ' DatabaseAndSchema lets the first connection create the catalog named in the constructor,
        ' together with its tables.
        DevExpress.Xpo.Session.DefaultSession.AutoCreateOption = DevExpress.Xpo.AutoCreateOption.DatabaseAndSchema
        ' Every helper that searches the venue walks Repository.LocationCollection, which is
        ' filled here from the new default session.
        Repository.LoadLocations()
    End Sub

    ''' <summary>
    ''' The sample venue of MainForm.CheckForFiles, built and stored by its steps.
    ''' </summary>
    Private Sub Seed()
        ' The venue has one location, one outlet and one section, so the tests can look each of
        ' them up by name.
        Dim location As New Location("Main Location")
        Repository.LocationCollection.Add(location)
        Dim outlet As New Outlet("My Restaurant")
        location.OutletCollection.Add(outlet)
        ' Days 1 to 7 each get one RegularSchedule. WeekdayName with Monday as the first day names
        ' day 1 Monday and day 7 Sunday, and day is passed as the Sequence that ScheduleOf
        ' searches by.
        For day As Integer = 1 To 7
            ' Date.Parse of a bare time gives today's date at that time; only the time part is
            ' read back, as HH:mm in Week, so the seeded days print as 09:00-21:00.
            outlet.RegularSchedule.Add(New RegularSchedule(WeekdayName(day, False, FirstDayOfWeek.Monday), day, True, True, Date.Parse("9:00 AM"), Date.Parse("9:00 PM"), Nothing, outlet))
        Next
        Dim section As New Section("Dining Room")
        outlet.SectionCollection.Add(section)
        ' The turn time is set before SetDefaultSchedule, which gives the section the week that
        ' SeededVenueKeepsItsWeekAfterReload reads through GetScheduleForDate.
        section.TurnTime = 90
        section.SetDefaultSchedule()
        For Each name As String In New String() {"10", "11", "12"}
            Dim table As New Table
            table.Name = name
            table.Capacity = 4
            ' Each table is saved before it is added to the section's collection.
            table.Save()
            section.TableCollection.Add(table)
        Next
        ' The venue is stored, and the Reload after it makes every test start from what was stored
        ' and not from the objects built here.
        Repository.SaveLocations()
        Reload()
    End Sub

    ''' <summary>
    ''' Flattens all outlets across locations, in collection order, so FindOutlet and FindSection
    ''' can search by name.
    ''' </summary>
    Private Shared Function Outlets() As ArrayList
        Dim list As New ArrayList
        For Each location As Location In Repository.LocationCollection
            list.AddRange(location.OutletCollection)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Returns the first outlet with that name in location order, or Nothing when none has it; with
    ''' duplicate names the earlier one wins.
    ''' </summary>
    Private Shared Function FindOutlet(ByVal name As String) As Outlet
        For Each outlet As Outlet In Outlets()
            If outlet.Name = name Then Return outlet
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same search as FindOutlet, one level deeper: the first section with that name across all
    ''' outlets, or Nothing.
    ''' </summary>
    Private Shared Function FindSection(ByVal name As String) As Section
        For Each outlet As Outlet In Outlets()
            For Each section As Section In outlet.SectionCollection
                If section.Name = name Then Return section
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Finds a day by its Sequence, not by its position in the collection, so the order the
    ''' collection loads in does not matter; returns Nothing when no day has that sequence.
    ''' </summary>
    Private Shared Function ScheduleOf(ByVal week As DevExpress.Xpo.XPCollection, ByVal sequence As Integer) As RegularSchedule
        For Each schedule As RegularSchedule In week
            If schedule.Sequence = sequence Then Return schedule
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The venue as text: names, weeks, holidays and tables, in the collections' order.
    ''' </summary>
    Private Shared Function Venue() As String
        ' A snapshot of the venue as text, compared before and after a change. OIDs are included,
        ' so two snapshots are equal only if the same keys come back as well as the same values.
        Dim text As New System.Text.StringBuilder
        For Each location As Location In Repository.LocationCollection
            text.AppendLine(location.OID.ToString() & " " & location.Name)
            For Each outlet As Outlet In location.OutletCollection
                ' The outlet line carries its week and holidays appended by Week.
                text.AppendLine(" " & outlet.OID.ToString() & " " & outlet.Name & Week(outlet.RegularSchedule, outlet.HolidaySchedule))
                For Each section As Section In outlet.SectionCollection
                    ' Each section goes on one line as OID, name and interval/turn time; the
                    ' seeded section prints its turn time after the slash as 90, the Patio test
                    ' expects 30/60.
                    text.Append("  " & section.OID.ToString() & " " & section.Name & " " & section.BookingInterval & "/" & section.TurnTime & Week(section.RegularSchedule, section.HolidaySchedule))
                    For Each table As Table In section.TableCollection
                        ' Tables are appended as name/capacity/note; a table with no note prints
                        ' as 10/4/ because concatenating Nothing adds nothing.
                        text.Append(" " & table.Name & "/" & table.Capacity & "/" & table.Note)
                    Next
                    ' The line ends only after all tables, so a section and its tables share one
                    ' line.
                    text.AppendLine()
                Next
            Next
        Next
        Return text.ToString()
    End Function

    Private Shared Function Week(ByVal regular As DevExpress.Xpo.XPCollection, ByVal holidays As DevExpress.Xpo.XPCollection) As String
        Dim text As String = ""
        For Each day As RegularSchedule In regular
            ' Each day prints sequence, an "e" when enabled, "o" or "c" for open or closed, and
            ' the hours. An enabled, open Monday from 9 to 21 prints " 1eo09:00-21:00"; a
            ' disabled, closed one prints " 1c09:00-21:00".
            text &= String.Format(" {0}{1}{2}{3:HH:mm}-{4:HH:mm}", day.Sequence, If(day.Enabled, "e", ""), If(day.IsOpen, "o", "c"), day.OpeningTime, day.ClosingTime)
        Next
        For Each holiday As HolidaySchedule In holidays
            ' Holidays print as date, name and IsOpen, which a Boolean renders as True or False.
            text &= String.Format(" {0:yyyy-MM-dd} {1} {2}", holiday.Date, holiday.Name, holiday.IsOpen)
        Next
        Return text
    End Function

    ''' <summary>
    ''' The Settings dialog as Tools > Configure opens it (shown, so that its Load fills the tabs).
    ''' </summary>
    Private Shared Function OpenSettings() As Settings
        Dim settings As New Settings
        ' Show, not ShowDialog, so the test keeps control; DoEvents then runs the Load that fills
        ' the tabs. The callers' Using disposes the form.
        settings.Show()
        Application.DoEvents()
        Return settings
    End Function

    ''' <summary>
    ''' Returns item texts in list order, so the array assertions also check the order.
    ''' </summary>
    Private Shared Function Texts(ByVal list As ListView) As String()
        Dim result As New ArrayList
        For Each item As ListViewItem In list.Items
            result.Add(item.Text)
        Next
        Return CType(result.ToArray(GetType(String)), String())
    End Function

    ''' <summary>
    ''' Selects every item whose text matches and clears all others; with no match nothing stays
    ''' selected.
    ''' </summary>
    Private Shared Sub Pick(ByVal list As ListView, ByVal text As String)
        For Each item As ListViewItem In list.Items
            item.Selected = (item.Text = text)
        Next
        ' Pending messages from the selection change are processed before the test presses the
        ' next button.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs answer on the form of that class once it shows, while the caller waits in its modal loop.
    ''' </summary>
    Private Shared Sub WhenShown(ByVal formClass As String, ByVal answer As Action(Of Form))
        ' A Windows Forms timer ticks through the message loop, so it still fires while the caller
        ' is blocked inside a modal dialog's loop. For that reason WhenShown must be armed before
        ' the click that opens the form.
        Dim timer As New Timer
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms
                                       ' Forms are matched by type name and visibility; a form
                                       ' created but not yet shown is skipped until a later tick.
                                       If form.GetType().Name = formClass AndAlso form.Visible Then
                                           ' The timer stops before answer runs, since answer may
                                           ' open another modal form whose loop would let this
                                           ' timer tick again and repeat the answer.
                                           timer.Stop()
                                           answer(form)
                                           ' If no such form ever shows, the timer keeps polling
                                           ' every 50 ms.
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Presses the message box's button of that caption (a box without one is closed); the box's
    ''' title is kept in lastBox.
    ''' </summary>
    Private Shared Sub Answer(ByVal button As String)
        ' Cleared so that a title left by an earlier box cannot satisfy the next assertion.
        lastBox = Nothing
        ' The client's message box is a Form class found in Application.OpenForms, which a native
        ' message box would not be.
        WhenShown("MessageBoxForm", Sub(box)
                                         lastBox = box.Text
                                         ' A box with no button of that caption is closed instead,
                                         ' so the caller's modal loop still ends.
                                         If Not Press(box, button) Then box.Close()
                                     End Sub)
    End Sub

    ''' <summary>
    ''' Searches the control tree depth first and clicks the first matching button. The "&amp;"
    ''' mnemonic markers are stripped, so a caption of "&amp;Yes" matches "Yes".
    ''' </summary>
    Private Shared Function Press(ByVal parent As Control, ByVal text As String) As Boolean
        For Each control As Control In parent.Controls
            If TypeOf control Is Button AndAlso control.Text.Replace("&", "") = text Then
                CType(control, Button).PerformClick()
                Return True
            End If
            If Press(control, text) Then Return True
        Next
        Return False
    End Function

    Private Shared Sub Click(ByVal link As LinkLabel)
        ' LinkLabel has no public click method; the protected OnLinkClicked is invoked through
        ' reflection with the label's first link, which raises LinkClicked as a user's click
        ' would.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, New Object() {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    ''' <summary>
    ''' Fills the holiday dialog once it shows and presses OK.
    ''' </summary>
    Private Shared Sub HolidayWhenShown(ByVal day As Date, ByVal name As String)
        ' The holiday dialog is filled in from inside the timer's tick, after its modal loop has
        ' started.
        WhenShown("HolidayDialog", Sub(form)
                                       Dim dialog As HolidayDialog = CType(form, HolidayDialog)
                                       dialog.DateEdit1.EditValue = day
                                       dialog.txtDescription.EditValue = name
                                       ' Status "Closed" is what the later assertions read back as
                                       ' IsOpen False.
                                       dialog.cmbStatus.EditValue = "Closed"
                                       dialog.btnOk.PerformClick()
                                   End Sub)
    End Sub

    ''' <summary>
    ''' Once the outlet dialog shows: renames the outlet Terrace, closes Monday in the weekly grid
    ''' (which edits the outlet's schedules), adds a Christmas holiday and presses OK.
    ''' </summary>
    Private Shared Sub TerraceWhenShown()
        ' The dialog's own Outlet object is edited, so the change goes through the same object the
        ' grid edits.
        WhenShown("OutletSettings", Sub(form)
                                        Dim dialog As OutletSettings = CType(form, OutletSettings)
                                        dialog.txtOutletName.Text = "Terrace"
                                        ' Sequence 1 is Monday, as Seed numbers the days.
                                        ScheduleOf(dialog.Outlet.RegularSchedule, 1).IsOpen = False
                                        ' Armed before the link click because the link opens the
                                        ' holiday dialog modally. This new timer starts after the
                                        ' outlet dialog's timer has stopped.
                                        HolidayWhenShown(New Date(2026, 12, 25), "Christmas")
                                        Click(dialog.lnkAddHoliday)
                                        ' Click returns only after the holiday dialog closes, so
                                        ' OK is pressed with the holiday already added.
                                        dialog.btnOk.PerformClick()
                                    End Sub)
    End Sub

    ''' <summary>
    ''' Runs act while the client's Config/Client.xml holds that text, then puts the file back.
    ''' </summary>
    Private Shared Sub WithClientConfig(ByVal text As String, ByVal act As System.Action)
        Dim file As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Config/Client.xml")
        ' The original text is kept so that the Finally block can write it back.
        Dim kept As String = System.IO.File.ReadAllText(file)
        System.IO.File.WriteAllText(file, text)
        Try
            act()
        Finally
            ' Runs even when act throws or an assertion fails, so the file is restored for the
            ' other tests.
            System.IO.File.WriteAllText(file, kept)
        End Try
    End Sub

    ''' <summary>
    ''' The menu or toolbar item that shows that bar item among the items and controls, or Nothing.
    ''' </summary>
    Private Shared Function Placed(ByVal items As IEnumerable, ByVal item As BarItem) As ToolStripItem
        ' Items are read through late binding on Object (Tag, DropDownItems, Items), which Visual
        ' Basic allows only with Option Strict off. A match is a ToolStripItem whose Tag is that
        ' very bar item.
        For Each o As Object In items
            If TypeOf o Is ToolStripItem AndAlso o.Tag Is item Then Return o
            Dim found As ToolStripItem = Nothing
            If TypeOf o Is ToolStripDropDownItem Then found = Placed(o.DropDownItems, item)
            If TypeOf o Is ToolStrip Then found = Placed(o.Items, item)
            ' A ToolStrip is also a Control, so its child controls are searched only when its
            ' items held no match.
            If TypeOf o Is Control AndAlso found Is Nothing Then found = Placed(o.Controls, item)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
#End Region

#Region "Jobs"
    <Fact()> Public Sub SeededVenueKeepsItsWeekAfterReload()
        Dim section As Section = FindSection("Dining Room")
        Assert.Equal(7, section.ParentOutlet.RegularSchedule.Count)
        ' A Wednesday at 19:00 falls inside the seeded 9:00 to 21:00 hours, so the day found must
        ' be open and open at hour 9.
        Dim wednesday As ISchedule = section.GetScheduleForDate(New Date(2024, 1, 3, 19, 0, 0))
        Assert.True(wednesday.IsOpen)
        Assert.Equal(9, wednesday.OpeningTime.Hour)
        Assert.Equal(3, section.TableCollection.Count)
    End Sub

    <Fact()> Public Sub SettingsListsLocationsOutletsAndSections()
        Using settings As Settings = OpenSettings()
            ' Each list holds exactly the one seeded entry.
            Assert.Equal(New String() {"Main Location"}, Texts(settings.lvLocations))
            Assert.Equal(New String() {"My Restaurant"}, Texts(settings.lvOutlets))
            Assert.Equal(New String() {"Dining Room"}, Texts(settings.lvSections))
        End Using
    End Sub

    <Fact()> Public Sub LocationIsAddedAndRemovedOnlyAfterYes()
        Using settings As Settings = OpenSettings()
            settings.btnLocationAdd.PerformClick()
            ' Add appends a new entry named "New Location" after the seeded one.
            Assert.Equal(New String() {"Main Location", "New Location"}, Texts(settings.lvLocations))
            settings.btnOk.PerformClick()
        End Using
        Reload()
        ' Two locations after a new session show that OK stored the added one.
        Assert.Equal(2, Repository.LocationCollection.Count)

        Using settings As Settings = OpenSettings()
            Pick(settings.lvLocations, "New Location")
            ' Answer is armed before Remove because the confirmation box blocks until answered; No
            ' must leave both locations in the list.
            Answer("No")
            settings.btnLocationRemove.PerformClick()
            Assert.Equal("Delete Location?", lastBox)
            Assert.Equal(2, settings.lvLocations.Items.Count)
            ' The second removal, answered Yes, removes the location from the list.
            Answer("Yes")
            settings.btnLocationRemove.PerformClick()
            Assert.Equal(New String() {"Main Location"}, Texts(settings.lvLocations))
            settings.btnOk.PerformClick()
        End Using
        Reload()
        ' After OK and a new session only the seeded location remains.
        Assert.Equal(1, Repository.LocationCollection.Count)
    End Sub

    <Fact()> Public Sub OutletIsAddedWithItsWeekRenamedAndGivenAHoliday()
        Using settings As Settings = OpenSettings()
            settings.TabControl1.SelectedTab = settings.tabOutlets
            settings.btnOutletAdd.PerformClick()
            ' The added outlet is picked so that Properties opens the outlet dialog for it and not
            ' for My Restaurant.
            Pick(settings.lvOutlets, "New Outlet")
            TerraceWhenShown()
            settings.btnOutletProperties.PerformClick()
            ' The list already shows the name set in the dialog before Settings is closed.
            Assert.Equal(New String() {"My Restaurant", "Terrace"}, Texts(settings.lvOutlets))
            settings.btnOk.PerformClick()
        End Using
        Reload()
        Dim terrace As Outlet = FindOutlet("Terrace")
        ' The renamed outlet keeps all seven days. Monday is closed while Tuesday stays open, so
        ' only the day edited in the grid changed.
        Assert.Equal(7, terrace.RegularSchedule.Count)
        Assert.False(ScheduleOf(terrace.RegularSchedule, 1).IsOpen)
        Assert.True(ScheduleOf(terrace.RegularSchedule, 2).IsOpen)
        ' The holiday added in the dialog is the outlet's only one, so it sits at index 0.
        Dim christmas As HolidaySchedule = CType(terrace.HolidaySchedule(0), HolidaySchedule)
        Assert.Equal("Christmas", christmas.Name)
        Assert.Equal(New Date(2026, 12, 25), christmas.Date)
        Assert.False(christmas.IsOpen)
    End Sub

    <Fact()> Public Sub SectionIsAddedWithTablesIntervalTurnTimeWeekAndHoliday()
        Using settings As Settings = OpenSettings()
            settings.TabControl1.SelectedTab = settings.tabSections
            ' Arms both dialogs' answers: the table editor's timer starts inside the section
            ' dialog's tick, just before Add Table opens the editor modally.
            WhenShown("SectionSettings", Sub(form)
                                             Dim dialog As SectionSettings = CType(form, SectionSettings)
                                             dialog.txtSectionName.Text = "Patio"
                                             dialog.spinBookingInterval.Value = 30
                                             dialog.spinTableTurn.Value = 60
                                             WhenShown("TableEdit", Sub(edit)
                                                                        Dim tableEdit As TableEdit = CType(edit, TableEdit)
                                                                        tableEdit.txtName.Text = "P1"
                                                                        tableEdit.numCapacity.Value = 6
                                                                        tableEdit.txtNote.Text = "By the fountain"
                                                                        tableEdit.btnOk.PerformClick()
                                                                    End Sub)
                                             dialog.btnAddTable.PerformClick()
                                             ' Tuesday enabled in the section's weekly grid.
                                             ScheduleOf(dialog.Section.RegularSchedule, 2).Enabled = True
                                             HolidayWhenShown(New Date(2026, 12, 31), "Private party")
                                             Click(dialog.lnkAddHoliday)
                                             dialog.btnOk.PerformClick()
                                         End Sub)
            ' Add opens the section dialog modally; its answer is already armed above.
            settings.btnSectionAdd.PerformClick()
            Assert.Equal(New String() {"Dining Room", "Patio"}, Texts(settings.lvSections))
            settings.btnOk.PerformClick()
        End Using
        Reload()
        Dim patio As Section = FindSection("Patio")
        ' The new section belongs to My Restaurant, the venue's only outlet.
        Assert.Equal("My Restaurant", patio.ParentOutlet.Name)
        Assert.Equal(30, patio.BookingInterval)
        Assert.Equal(60, patio.TurnTime)
        Dim table As Table = CType(patio.TableCollection(0), Table)
        ' The three fields are joined into one string so that a single assertion shows them all.
        Assert.Equal("P1 6 By the fountain", table.Name & " " & table.Capacity & " " & table.Note)
        Assert.True(ScheduleOf(patio.RegularSchedule, 2).Enabled)
        Assert.False(ScheduleOf(patio.RegularSchedule, 3).Enabled)
        Assert.Equal("Private party", CType(patio.HolidaySchedule(0), HolidaySchedule).Name)
    End Sub

    <Fact()> Public Sub RemovedTableAndHolidayStayRemovedAfterOk()
        Dim section As Section = FindSection("Dining Room")
        Dim holiday As New HolidaySchedule
        holiday.Date = New Date(2026, 1, 1)
        ' A holiday with only its date set is stored before Settings opens, so the outlet dialog
        ' lists it.
        section.ParentOutlet.HolidaySchedule.Add(holiday)
        Repository.SaveLocations()
        Using settings As Settings = OpenSettings()
            ' Armed before the section is picked and Properties is pressed, since Properties
            ' blocks until the dialog closes.
            WhenShown("SectionSettings", Sub(form)
                                             Dim dialog As SectionSettings = CType(form, SectionSettings)
                                             Pick(dialog.lvTables, "11")
                                             dialog.btnRemoveTable.PerformClick()
                                             dialog.btnOk.PerformClick()
                                         End Sub)
            settings.TabControl1.SelectedTab = settings.tabSections
            Pick(settings.lvSections, "Dining Room")
            settings.btnSectionProperties.PerformClick()
            settings.TabControl1.SelectedTab = settings.tabOutlets
            Pick(settings.lvOutlets, "My Restaurant")
            WhenShown("OutletSettings", Sub(form)
                                            Dim dialog As OutletSettings = CType(form, OutletSettings)
                                            ' Row 0 is the only holiday, so focusing it picks the
                                            ' one to remove; Yes is armed for the confirmation the
                                            ' remove link is expected to ask.
                                            dialog.GridView1.FocusedRowHandle = 0
                                            Answer("Yes")
                                            Click(dialog.lnkRemoveHoliday)
                                            dialog.btnOk.PerformClick()
                                        End Sub)
            settings.btnOutletProperties.PerformClick()
            settings.btnOk.PerformClick()
        End Using
        Reload()
        section = FindSection("Dining Room")
        Dim names As String = ""
        For Each table As Table In section.TableCollection
            names &= table.Name & " "
        Next
        ' The loop leaves a trailing space, hence "10 12 " with table 11 removed.
        Assert.Equal("10 12 ", names)
        ' The outlet has no holidays left once it is read back from a new session.
        Assert.Equal(0, section.ParentOutlet.HolidaySchedule.Count)
    End Sub

    <Fact()> Public Sub RemovedSectionAndOutletStayRemovedAfterOk()
        RemoveSectionAndOutletThenOk()
        Reload()
        ' The seeded location is the only one, and it has no outlets left.
        Assert.Equal(0, CType(Repository.LocationCollection(0), Location).OutletCollection.Count)
    End Sub

    ''' <summary>
    ''' Settings: Sections > Dining Room > Remove > Yes, Outlets > My Restaurant > Remove > Yes, Ok.
    ''' </summary>
    Private Shared Sub RemoveSectionAndOutletThenOk()
        ' The section is removed first, then the outlet, each confirmed with Yes, before OK stores
        ' both removals.
        Using settings As Settings = OpenSettings()
            settings.TabControl1.SelectedTab = settings.tabSections
            Pick(settings.lvSections, "Dining Room")
            Answer("Yes")
            settings.btnSectionRemove.PerformClick()
            Assert.Equal("Delete Section?", lastBox)
            settings.TabControl1.SelectedTab = settings.tabOutlets
            Pick(settings.lvOutlets, "My Restaurant")
            Answer("Yes")
            settings.btnOutletRemove.PerformClick()
            ' The venue's only outlet is gone from the list.
            Assert.Equal(0, settings.lvOutlets.Items.Count)
            settings.btnOk.PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' OK whose save fails, here on an outlet another user renamed meanwhile, shows the error and
    ''' leaves the dialog open with the edits.
    ''' </summary>
    <Fact()> Public Sub FailedSaveIsShownAndTheDialogStaysOpen()
        Using settings As Settings = OpenSettings()
            ' A second session, apart from the default one, loads the same outlet by its OID and
            ' stores a rename the dialog's objects never see.
            Dim elsewhere As New DevExpress.Xpo.Session
            elsewhere.ConnectionString = connection
            Dim outlet As Outlet = CType(elsewhere.GetObjectByKey(GetType(Outlet), FindOutlet("My Restaurant").OID), Outlet)
            outlet.Name = "Renamed elsewhere"
            outlet.Save()
            ' The error box is answered OK, so the test continues after the failed save.
            Answer("OK")
            settings.btnOk.PerformClick()
            ' A non-empty title shows that a box was shown.
            Assert.NotNull(lastBox)
            ' DialogResult None means OK did not close the dialog.
            Assert.Equal(DialogResult.None, settings.DialogResult)
        End Using
    End Sub

    <Fact()> Public Sub CancelForgetsAddedLocationAndRemovedSection()
        Using settings As Settings = OpenSettings()
            ' A location is added and a section removed, then both are undone by Cancel.
            settings.btnLocationAdd.PerformClick()
            settings.TabControl1.SelectedTab = settings.tabSections
            Pick(settings.lvSections, "Dining Room")
            Answer("Yes")
            settings.btnSectionRemove.PerformClick()
            settings.btnCancel.PerformClick()
        End Using
        ' Straight after Cancel the repository holds one location again, without any reload.
        Assert.Equal(1, Repository.LocationCollection.Count)
        ' A later OK stores nothing that was removed before Cancel.
        Repository.SaveLocations()
        Reload()
        Assert.Equal(1, Repository.LocationCollection.Count)
        Assert.NotNull(FindSection("Dining Room"))
    End Sub

    <Fact()> Public Sub CancelForgetsEditsOfOutletSectionTablesAndSchedules()
        ' The snapshot is taken before any edit; after Cancel the venue held in memory must match
        ' it.
        Dim before As String = Venue()
        Using settings As Settings = OpenSettings()
            settings.TabControl1.SelectedTab = settings.tabOutlets
            Pick(settings.lvOutlets, "My Restaurant")
            ' Renames the outlet, closes Monday and adds a holiday inside the outlet dialog, all
            ' to be undone by Cancel.
            TerraceWhenShown()
            settings.btnOutletProperties.PerformClick()
            settings.TabControl1.SelectedTab = settings.tabSections
            Pick(settings.lvSections, "Dining Room")
            WhenShown("SectionSettings", Sub(form)
                                             Dim dialog As SectionSettings = CType(form, SectionSettings)
                                             ' The turn time changes and table 11 is removed, so
                                             ' section fields, table lists and schedules are all
                                             ' covered by the Cancel check.
                                             dialog.spinTableTurn.Value = 60
                                             Pick(dialog.lvTables, "11")
                                             dialog.btnRemoveTable.PerformClick()
                                             dialog.btnOk.PerformClick()
                                         End Sub)
            settings.btnSectionProperties.PerformClick()
            settings.btnCancel.PerformClick()
        End Using
        ' The in-memory venue must equal the snapshot, even though it is compared before any
        ' reload.
        Assert.Equal(before, Venue())
        ' Settings opened again shows the stored venue, and its OK stores nothing that was cancelled.
        Using settings As Settings = OpenSettings()
            ' The outlet still shows its stored name, not Terrace.
            Assert.Equal(New String() {"My Restaurant"}, Texts(settings.lvOutlets))
            settings.btnOk.PerformClick()
        End Using
        Reload()
        ' After OK and a new session the stored venue still equals the snapshot.
        Assert.Equal(before, Venue())
    End Sub

    <Fact()> Public Sub CancelledNewSectionIsNotStored()
        Using settings As Settings = OpenSettings()
            settings.TabControl1.SelectedTab = settings.tabSections
            ' The new section's dialog is cancelled as soon as it shows.
            WhenShown("SectionSettings", Sub(form) CType(form, SectionSettings).btnCancel.PerformClick())
            settings.btnSectionAdd.PerformClick()
            Assert.Equal(New String() {"Dining Room"}, Texts(settings.lvSections))
            settings.btnOk.PerformClick()
        End Using
        Reload()
        ' The seeded outlet still holds only Dining Room after reload.
        Assert.Equal(1, FindSection("Dining Room").ParentOutlet.SectionCollection.Count)
    End Sub

    <Fact()> Public Sub EditionsLimitLocationsAndOutlets()
        ' With Professional started, adding a second location is refused with a Licensing
        ' Limitation box and the list keeps its single entry.
        Client.Start("Professional")
        Using settings As Settings = OpenSettings()
            Answer("OK")
            settings.btnLocationAdd.PerformClick()
            Assert.Equal("Licensing Limitation", lastBox)
            Assert.Equal(1, settings.lvLocations.Items.Count)
        End Using
        ' With Express started, the refusal moves to outlets: adding a second outlet is refused
        ' the same way.
        Client.Start("Express")
        Using settings As Settings = OpenSettings()
            settings.TabControl1.SelectedTab = settings.tabOutlets
            Answer("OK")
            settings.btnOutletAdd.PerformClick()
            Assert.Equal("Licensing Limitation", lastBox)
            Assert.Equal(1, settings.lvOutlets.Items.Count)
        End Using
        ' Enterprise, the widest edition, may remove an outlet: it is asked, not refused.
        Client.Start("Enterprise")
        Using settings As Settings = OpenSettings()
            settings.TabControl1.SelectedTab = settings.tabOutlets
            ' Here the add succeeds, so there is a "New Outlet" to pick.
            settings.btnOutletAdd.PerformClick()
            Pick(settings.lvOutlets, "New Outlet")
            ' Answering No keeps the outlet. The dialog is disposed without OK, so nothing is
            ' stored either way.
            Answer("No")
            settings.btnOutletRemove.PerformClick()
            Assert.Equal("Delete Outlet?", lastBox)
        End Using
    End Sub

    <Fact()> Public Sub ExportedVenueImportsBackTheSame()
        ' The venue is given a section holiday, an enabled Friday (sequence 5) and a stored
        ' booking on the first table, so export and import must carry more than the seeded week.
        Dim section As Section = FindSection("Dining Room")
        Dim holiday As New HolidaySchedule
        holiday.Name = "New Year"
        holiday.Date = New Date(2027, 1, 1)
        section.HolidaySchedule.Add(holiday)
        ScheduleOf(section.RegularSchedule, 5).Enabled = True
        Dim booking As New Pelvanix.Concept.Objects.Bookings.Booking
        booking.Section = section
        booking.Date = Date.Today
        booking.Tables.Add(section.TableCollection(0))
        booking.Save()
        Repository.SaveLocations()
        Reload()
        ' The snapshot is taken after a reload, so it is the stored venue.
        Dim before As String = Venue()

        ' As MainForm's export writes the file and its import reads it back.
        Dim file As New System.Text.StringBuilder("<?xml version=""1.0"" standalone=""yes""?><Settings><Locations>")
        For Each location As Location In Repository.LocationCollection
            file.Append(location.ToXml())
        Next
        file.Append("</Locations></Settings>")
        Dim document As New System.Xml.XmlDocument
        document.LoadXml(file.ToString())
        ' After clearing, the repository is empty, so only the imported locations can be stored.
        Repository.ClearLocations()
        Assert.Equal(0, Repository.LocationCollection.Count)
        ' Each child of Locations becomes a new Location filled by FromXml and added in document
        ' order.
        For Each node As System.Xml.XmlNode In document.SelectSingleNode("//Locations").ChildNodes
            Dim location As New Location
            location.FromXml(node.OuterXml)
            Repository.LocationCollection.Add(location)
        Next
        Repository.SaveLocations()

        Reload()
        ' The re-imported venue must match the snapshot, OIDs included.
        Assert.Equal(before, Venue())
    End Sub

    <Fact()> Public Sub ImportAfterACancelledSectionRestoresTheExportedVenue()
        Using settings As Settings = OpenSettings()
            settings.TabControl1.SelectedTab = settings.tabSections
            WhenShown("SectionSettings", Sub(form) CType(form, SectionSettings).btnCancel.PerformClick())
            settings.btnSectionAdd.PerformClick()
            settings.btnOk.PerformClick()
        End Using
        ' The empty lambda makes the change nothing: export, then import straight back.
        ImportRestoresTheExport(Sub()
                                End Sub)
    End Sub

    <Fact()> Public Sub ImportAfterARemovedSectionAndOutletRestoresTheExportedVenue()
        ' The change removes the only section and outlet; import must bring both back.
        ImportRestoresTheExport(AddressOf RemoveSectionAndOutletThenOk)
    End Sub

    ''' <summary>
    ''' File > Export Configuration Settings, the change, then File > Import > Configuration Settings of
    ''' that file: the venue read back is the exported one.
    ''' </summary>
    Private Sub ImportRestoresTheExport(ByVal change As System.Action)
        Dim before As String = Venue()
        ' The MainForm is created without running its constructor, so no controls or other setup
        ' exist; only the export and import methods are called on it.
        Dim shell As MainForm = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(MainForm)), MainForm)
        ' The finalizer is suppressed so that it never runs on this object whose constructor never
        ' ran.
        GC.SuppressFinalize(shell)
        ' GetTempFileName creates an empty file with a unique name, which the export then fills.
        Dim file As String = IO.Path.GetTempFileName()
        shell.ExportConfigurationSettings(file)
        change()
        ' ImportConfiguration is private and is reached through reflection.
        GetType(MainForm).GetMethod("ImportConfiguration", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(shell, New Object() {file})
        ' The file is deleted before the assertion, so a failing test leaves no temporary file.
        IO.File.Delete(file)
        Reload()
        Assert.Equal(before, Venue())
    End Sub

    <Fact()> Public Sub AboutShowsTheLicence()
        Client.Start("Professional")
        Using about As New About
            ' Each label shows the Professional licence the test started the client with.
            Assert.Equal("Pelvanix Concept Professional", about.lblEdition.Text)
            Assert.Equal("Registered To: Test User", about.lblRegisteredTo.Text)
            Assert.Equal("License Type: Professional", about.lblLicense.Text)
        End Using
    End Sub

    <Fact()> Public Sub ExitEndsTheMainWindowAndItsListener()
        Dim setup As New AppDomainSetup
        setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory
        setup.ConfigurationFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        ' The client's domain shares this test's base directory and configuration file.
        Dim domain As AppDomain = AppDomain.CreateDomain("client", Nothing, setup)
        ' Client.xml points at this test's catalog only while the callback runs in the client's
        ' domain.
        WithClientConfig("<Client><DatabaseConnectionString>" & connection & "</DatabaseConnectionString></Client>", Sub() domain.DoCallBack(AddressOf RunAndExit))
        ' The result crosses the domain boundary as a string stored with SetData.
        Dim ended As String = CStr(domain.GetData("ended"))
        AppDomain.Unload(domain)
        Assert.Equal("closed|listener ended", ended)
    End Sub

    ''' <summary>
    ''' In the client's domain, where Application.Exit ends only its forms: the main window behind the
    ''' check, left through File > Exit once it shows.
    ''' </summary>
    Private Shared Sub RunAndExit()
        ' The main window is run through Client.BehindTheCheck.
        Dim shell As MainForm = Client.BehindTheCheck()
        Dim ended As String = ""
        AddHandler shell.Closed, Sub() ended = "closed"
        ' BeginInvoke posts the click, so it runs after Shown returns and the message loop is
        ' pumping; Placed finds the tool strip item tagged with the Exit bar item.
        AddHandler shell.Shown, Sub() shell.BeginInvoke(New MethodInvoker(Sub() Placed(shell.Controls, shell.tbBtnExit).PerformClick()))
        ' Run returns once the window has closed.
        Application.Run(shell)
        ' The private ServerThread field is read through reflection.
        Dim listener As Threading.Thread = GetType(MainForm).GetField("ServerThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(shell)
        ' The join waits at most 5 seconds; "|listener ended" is appended only if the thread
        ' finished within that time.
        If listener.Join(5000) Then ended &= "|listener ended"
        AppDomain.CurrentDomain.SetData("ended", ended)
    End Sub

    <Fact()> Public Sub LoadFailureIsShownAndReportedToTheMailService()
        ' Five levels up from the output folder is the root that the mail service's path is built
        ' from.
        Dim root As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.."))
        ' Port 0 lets the system pick a free port, which is read and released so the mail service
        ' can bind it.
        Dim probe As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, System.Net.IPEndPoint).Port
        probe.Stop()
        ' A unique outbox folder, so only this run's mail is counted.
        Dim outbox As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "outbox" & Guid.NewGuid().ToString("N"))
        ' The mail service is started through dotnet with the port and the outbox; the paths are
        ' quoted so spaces survive.
        Dim service As New System.Diagnostics.ProcessStartInfo("dotnet", String.Format("""{0}"" {1} ""{2}""", System.IO.Path.Combine(root, "stubs/MailService/bin/Debug/net10.0/MailService.dll"), port, outbox))
        service.UseShellExecute = False
        service.RedirectStandardOutput = True
        Dim mail As System.Diagnostics.Process = System.Diagnostics.Process.Start(service)
        Try
            ' Blocks until the service writes its first line, so the client is not started before
            ' the service is.
            mail.StandardOutput.ReadLine()
            ' The proxy reads its URL from the client's configuration file: it names the mail stand-in.
            Dim clientExe As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PelvanixConceptClient.exe")
            Dim config As New System.Xml.XmlDocument
            config.Load(clientExe & ".config")
            ' The web service URL in the client's appSettings is pointed at the loopback port the
            ' mail service listens on.
            CType(config.SelectSingleNode("//add[@key='Pelvanix.Concept.Client.PelvanixWS.PelvanixWebService']"), System.Xml.XmlElement).SetAttribute("value", "http://127.0.0.1:" & port & "/")
            config.Save(clientExe & ".config")
            ' Started in a domain of its own as its users start it, the client ends at the licence
            ' check; behind it there, MainForm_Load fails on a malformed Config/Client.xml and the
            ' failure is reported where Application.Exit ends only the client's forms.
            Dim setup As New AppDomainSetup
            setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory
            Dim domain As AppDomain = AppDomain.CreateDomain("client", Nothing, setup)
            ' Running the client's entry point in its own domain ends at the licence check with a
            ' LicenseException.
            Assert.Throws(Of System.ComponentModel.LicenseException)(Sub() domain.ExecuteAssembly(clientExe))
            ' The truncated XML is malformed, so MainForm_Load fails while reading it.
            WithClientConfig("<Client><DatabaseConnectionString>", Sub() domain.DoCallBack(AddressOf ReportLoadFailure))
            Dim shown As String = CStr(domain.GetData("shown"))
            AppDomain.Unload(domain)

            ' Expected shape of the recorded string, for example "Config file '…Client.xml' is
            ' missing.|312 152|True": the message, the heights after the first and the second
            ' toggle, and the send flag.
            Assert.Matches("^Config file '.*Client\.xml' is missing\.\|312 152\|True$", shown)
            Dim mails As String() = System.IO.Directory.GetFiles(outbox)
            ' Exactly one report reached the outbox.
            Assert.Equal(1, mails.Length)
            Dim report As String = System.IO.File.ReadAllText(mails(0))
            Assert.Contains("Subject: Concept Error Report", report)
            ' The report carries the XmlException as the inner exception of the "is missing."
            ' error.
            Assert.Contains("is missing. ---> System.Xml.XmlException", report)
            ' ReportLoadFailure wrote this file, so its absence shows that the failure's handling
            ' removed it.
            Assert.False(System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Concept Configuration Settings.xml")))
        Finally
            ' The service is killed in Finally, so it never outlives the test, and its outbox is
            ' deleted.
            mail.Kill()
            If System.IO.Directory.Exists(outbox) Then System.IO.Directory.Delete(outbox, True)
        End Try
    End Sub

    ''' <summary>
    ''' In the report's domain: the exported settings file Start.Main leaves, then the main window
    ''' behind the check, run and reported as Start.Main runs it.
    ''' </summary>
    Private Shared Sub ReportLoadFailure()
        ' Leaves the file that ReportLoadFailure's run is expected to remove.
        System.IO.File.WriteAllText(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Concept Configuration Settings.xml"), "<Settings />")
        ' Armed before Run, since the error dialog shows while Run or its handler is blocked.
        WhenShown("ErrorForm", Sub(form)
                                   Dim dialog As ErrorForm = CType(form, ErrorForm)
                                   Dim shown As String = dialog.lblErrorMessage.Text & "|"
                                   ' The detail button is pressed twice, and the height is read
                                   ' after each press, to record both states of the dialog.
                                   dialog.btnShowDetail.PerformClick()
                                   shown &= dialog.Height & " "
                                   dialog.btnShowDetail.PerformClick()
                                   shown &= dialog.Height & "|" & dialog.SendErrorReport
                                   ' The recorded string is passed back to the test's domain
                                   ' through SetData.
                                   AppDomain.CurrentDomain.SetData("shown", shown)
                                   dialog.Close()
                               End Sub)
        Dim shell As MainForm = Client.BehindTheCheck()
        ' With a ThreadException handler attached, an exception on the UI thread goes to that
        ' handler instead of the default dialog.
        AddHandler Application.ThreadException, AddressOf Global.Pelvanix.Concept.Client.Start.RethrowThreadException
        Try
            Application.Run(shell)
        Catch ex As Exception
            ' Any exception that escapes Run is handed to OnUnhandledError together with the
            ' window.
            Global.Pelvanix.Concept.Client.Start.OnUnhandledError(shell, ex)
        End Try
    End Sub
#End Region

End Class
