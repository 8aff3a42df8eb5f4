' Hosts the main window. The constructor validates the license, registers three explorer modules,
' builds a navigation item for each, binds toolbar items to named actions and shows the first
' module. Load runs startup only when a license exists: it shows a splash screen, reads the
' connection string from a config file beside the assembly, loads guests and locations, seeds
' booking statuses and a default location when none exist, wires the location popup, starts a
' listener thread and adds one toggle per booking status. Activated dismisses the splash, and
' Closing aborts the listener and exits the application.
Option Strict Off
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports System.Threading
Imports Pelvanix.Concept.Client.ApplicationFramework
Imports Pelvanix.Concept.Objects.Bookings

''' <summary>
''' The attribute lets LicenseManager.Validate in the constructor use the extended provider; when no
''' license can be granted, Validate throws and the form is never built.
''' </summary>
<System.ComponentModel.LicenseProvider(GetType(Xheo.Licensing.ExtendedLicenseProvider))> _
Public Class MainForm
    ''' <summary>
    ''' Shared so other code can read the validated license. MainForm_Load does all startup work
    ''' only when it is not Nothing, and takes the window caption and splash text from its Type,
    ''' AbsoluteUser and AbsoluteOrganization.
    ''' </summary>
    Public Shared License As Xheo.Licensing.ExtendedLicense
    ''' <summary>
    ''' Serves as the popup control of the toolbar location editor. MainForm_Load sizes it to 250 by
    ''' 200 and calls Display before reading SelectedLocation from it.
    ''' </summary>
    Private WithEvents popupLocationBrowser As New LocationBrowser

    '####################################################################################################################################################################################################################################################################
    '  Variables
    '####################################################################################################################################################################################################################################################################
    Private ServerThread As Thread
    ''' <summary>
    ''' Set by MainForm_Closing, whose Application.Exit raises Closing again.
    ''' </summary>
    Private Exiting As Boolean

    '####################################################################################################################################################################################################################################################################
    '  Instances
    '####################################################################################################################################################################################################################################################################
#Region " MainForm Variables and Instances "

    ''' <summary>
    ''' Assigned in MainForm_Load and cleared in MainForm_Activated after MainProgramIsReady, so the
    ''' splash is dismissed on the first activation only.
    ''' </summary>
    Friend splash As SplashScreen

#End Region

    '####################################################################################################################################################################################################################################################################
    '  Constructor
    '####################################################################################################################################################################################################################################################################
#Region " Constructor "

    ''' <summary>
    ''' The order matters here: modules are added before RegisterModules walks
    ''' ModuleInfoCollection.Instance, and the module at index 0 is shown in pnlWorkingArea only
    ''' after the navigation items and actions exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        License = CType(ComponentModel.LicenseManager.Validate(GetType(MainForm), Me), Xheo.Licensing.ExtendedLicense)

        ' Each caption becomes a navigation item caption, and each ModuleInfo is stored on its
        ' item so a click can show that module type.
        ModuleInfoCollection.Add("Concept Today", GetType(HomePage))
        ModuleInfoCollection.Add("Guest Explorer", GetType(GuestExplorer))
        ModuleInfoCollection.Add("Booking Explorer", GetType(BookingExplorer))

        RegisterModules()
        RegisterActions()
        ' The guard means an empty collection shows nothing instead of failing on Item(0).
        If ModuleInfoCollection.Instance.Count > 0 Then ModuleInfoCollection.ShowModule(ModuleInfoCollection.Instance.Item(0), pnlWorkingArea)
    End Sub

#End Region

    '####################################################################################################################################################################################################################################################################
    '  Register Modules
    '####################################################################################################################################################################################################################################################################
#Region " RegisterModules() "

    ''' <summary>
    ''' Adds one navigation item per registered module to NavBarGroup2 and keeps its ModuleInfo in
    ''' Tag for NavBarControl1_LinkClicked. Large image indices follow registration order: the first
    ''' module gets 0, the second 1, the third 2. Images in the large image list therefore have to
    ''' stay in the same order as the modules.
    ''' </summary>
    Private Sub RegisterModules()
        Dim mi As ModuleInfo
        Dim iLargeImageIndex As Integer
        Dim item As DevExpress.XtraNavBar.NavBarItem
        For Each mi In ModuleInfoCollection.Instance
            item = NavBarControl1.Items.Add
            item.LargeImageIndex = iLargeImageIndex
            ' -1 leaves the item without a small image.
            item.SmallImageIndex = -1
            item.Caption = mi.Name
            item.Tag = mi
            NavBarGroup2.ItemLinks.Add(item)
            iLargeImageIndex = iLargeImageIndex + 1
        Next
        ' Highlights the first link so the selection matches the module the constructor shows.
        ' This assumes at least one module was registered.
        Me.NavBarGroup2.SelectedLink = Me.NavBarGroup2.ItemLinks(0)
    End Sub

#End Region

    '####################################################################################################################################################################################################################################################################
    '  Register Actions
    '####################################################################################################################################################################################################################################################################
#Region " RegisterActions() "

    ''' <summary>
    ''' Maps string keys to toolbar items wrapped in BarItemAction. The Booking keys point at items
    ''' named Reservation, so searching by key leads to differently named fields. LocationChanged
    ''' maps to tbBtnLocation, whose EditValue holds the selected location. AddBookingTypesButtons
    ''' adds more keys later, one per booking status Oid.
    ''' </summary>
    Private Sub RegisterActions()
        Actions.RegisterAction("GuestNew", New BarItemAction(BarButtonItem_GuestNew))
        Actions.RegisterAction("GuestDelete", New BarItemAction(BarButtonItem_GuestDelete))
        Actions.RegisterAction("GuestPrint", New BarItemAction(BarButtonItem_GuestPrint))
        Actions.RegisterAction("GuestLookup", New BarItemAction(BarButtonItem_GuestLookup))
        Actions.RegisterAction("BookingNew", New BarItemAction(BarButtonItem_ReservationNew))
        Actions.RegisterAction("BookingDate", New BarItemAction(BarEditItem_ReservationDate))
        Actions.RegisterAction("BookingDate2", New BarItemAction(BarEditItem_ReservationDate2))
        Actions.RegisterAction("BookingViewMenu", New BarItemAction(tbBookingsViewMenu))
        Actions.RegisterAction("LocationChanged", New BarItemAction(tbBtnLocation))
        Actions.RegisterAction("BookingSingleDayView", New BarItemAction(BarButtonItem_SingleDayView))
        Actions.RegisterAction("BookingMultiDayView", New BarItemAction(BarButtonItem_MultiDayView))
    End Sub

#End Region

    '####################################################################################################################################################################################################################################################################
    '  Event Handlers
    '####################################################################################################################################################################################################################################################################
#Region " tbBtnExit_ItemClick() "

    ''' <summary>
    ''' Close raises Closing, so the shutdown work in MainForm_Closing runs on this path as well as
    ''' on the window's own close box.
    ''' </summary>
    Private Sub tbBtnExit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnExit.ItemClick
        Me.Close()
    End Sub

#End Region

#Region " tbBtnAbout_ItemClick() "

    ''' <summary>
    ''' Shown modally with this form as owner, so the handler waits until About is closed.
    ''' </summary>
    Private Sub tbBtnAbout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnAbout.ItemClick
        Dim frmAbout As New About
        frmAbout.ShowDialog(Me)
    End Sub

#End Region

#Region " tbBtnImportAddressBook_ItemClick() "

    ''' <summary>
    ''' The named thread does nothing but hand ShowImportDialog back to the UI thread, so this click
    ''' handler returns before the dialog appears.
    ''' </summary>
    Private Sub tbBtnImportAddressBook_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnImportAddressBook.ItemClick
        Dim t As New Thread(AddressOf Me.ShowImportDialog)
        t.Name = "Import Dialog"
        t.Start()
    End Sub

#End Region

#Region " ShowImportDialog() "

    Private Sub ShowImportDialog()
        ' Started on its own thread by tbBtnImportAddressBook_ItemClick: the dialog and its owner
        ' belong to the UI thread, so it is made and shown there.
        If Me.InvokeRequired Then
            ' BeginInvoke queues this same method on the UI thread and returns at once. The queued
            ' call sees InvokeRequired as False and builds the dialog.
            Me.BeginInvoke(New MethodInvoker(AddressOf ShowImportDialog))
            Return
        End If
        Dim frmImport As New Import(Me)
        frmImport.ShowDialog(Me)
    End Sub

#End Region

#Region " tbBtnSettings_ItemClick() "

    ''' <summary>
    ''' The wait cursor stays on while Settings is constructed and shown modally. It returns to the
    ''' default only after the dialog closes.
    ''' </summary>
    Private Sub tbBtnSettings_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnSettings.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Dim frmSettings As New Settings
        frmSettings.ShowDialog(Me)
        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region " MainForm_Closing() "

    ''' <summary>
    ''' Only the first pass does any work. It sets Exiting, aborts the listener thread, posts status
    ''' captions and calls Application.Exit; the repeated Closing returns at the guard.
    ''' </summary>
    Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Exiting Then Return
        Exiting = True
        Cursor.Current = Cursors.WaitCursor
        ' ServerThread is Nothing when Load skipped startup for lack of a license. Because it is a
        ' foreground thread, Abort is what keeps it from holding the process open.
        If Not ServerThread Is Nothing Then ServerThread.Abort()
        '---------------------------------------------------------------------------------
        Try
            Dim RegRoot As String = "Software\Pelvanix Software\Concept\Layouts"

            ' DoEvents after each caption lets the status bar repaint while this handler still
            ' holds the UI thread. Any exception here is swallowed so that Application.Exit is
            ' still reached.
            tbItmStatus.Caption = "Saving Guest Explorer Layout..."
            Application.DoEvents()

            tbItmStatus.Caption = "Saving Reservation Explorer Layout..."
            Application.DoEvents()

            tbItmStatus.Caption = "Closing Pelvanix Concept..."
            Application.DoEvents()
        Catch

        End Try
        '---------------------------------------------------------------------------------
        Application.Exit()
    End Sub

#End Region

    ''' <summary>
    ''' Opens the same Import dialog as ShowImportDialog, but directly on the UI thread from this
    ''' menu item.
    ''' </summary>
    Private Sub BarButtonItem_FileImport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem_FileImport.ItemClick
        Dim frmImport As New Import(Me)
        frmImport.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Seeds reference data on the first run. Booking statuses are loaded sorted by Sequence
    ''' ascending. When there are none, eleven are created and saved one by one, with numbers rising
    ''' from 10 to 300 in the listed order. The locations block runs only when LoadLocations found
    ''' no location.
    ''' </summary>
    Public Sub CheckForFiles()
        ' Nothing as the criteria argument loads every BookingStatus, not a filtered subset.
        Repository.BookingStatusCollection = New DevExpress.Xpo.XPCollection(GetType(BookingStatus), Nothing, New DevExpress.Xpo.SortProperty() {New DevExpress.Xpo.SortProperty("Sequence", DevExpress.Xpo.SortingDirection.Ascending)})
        If Repository.BookingStatusCollection.Count = 0 Then
            Dim status As BookingStatus

            status = New BookingStatus("Booked", 10)
            status.Save()

            status = New BookingStatus("On Hold", 20)
            status.Save()

            status = New BookingStatus("Confirmed", 30)
            status.Save()

            status = New BookingStatus("Arrived", 40)
            status.Save()

            status = New BookingStatus("Late", 50)
            status.Save()

            status = New BookingStatus("Seated", 60)
            status.Save()

            status = New BookingStatus("Served", 70)
            status.Save()

            status = New BookingStatus("Billed", 90)
            status.Save()

            status = New BookingStatus("Paid", 100)
            status.Save()

            status = New BookingStatus("Cancelled", 200)
            status.Save()

            status = New BookingStatus("No Show", 300)
            status.Save()
        End If
        ' Reload picks up rows saved just above. When statuses already existed, it only refreshes
        ' them, and AddBookingTypesButtons later iterates this collection.
        Repository.BookingStatusCollection.Reload()

        'Create Locations, Outlets, RegularSchedules, Sections and Tables if they do not exist.
        If Repository.LocationCollection.Count = 0 Then
            'Create Location
            Dim location As New Pelvanix.Concept.Objects.Mapping.Location("Main Location")
            ' The location, its outlet, a weekly schedule, one section and three tables are linked
            ' into one graph here. SaveLocations persists that graph at the end.
            Repository.LocationCollection.Add(location)

            'Create Outlet
            Dim outlet As New Pelvanix.Concept.Objects.Mapping.Outlet("My Restaurant")
            location.OutletCollection.Add(outlet)

            'Create RegularSchedule
            Dim timeIn As Date = Date.Parse("9:00 AM")
            ' Date.Parse uses the current culture, and a string holding only a time gets today's
            ' date attached.
            Dim timeOut As Date = Date.Parse("9:00 PM")
            ' Days are numbered 1 for Monday through 7 for Sunday, unlike DayOfWeek where Sunday
            ' is 0. All seven days share the same timeIn and timeOut.
            Dim scheduleMonday As New Pelvanix.Concept.Objects.Mapping.RegularSchedule("Monday", 1, True, True, timeIn, timeOut, Nothing, outlet)
            Dim scheduleTuesday As New Pelvanix.Concept.Objects.Mapping.RegularSchedule("Tuesday", 2, True, True, timeIn, timeOut, Nothing, outlet)
            Dim scheduleWednesday As New Pelvanix.Concept.Objects.Mapping.RegularSchedule("Wednesday", 3, True, True, timeIn, timeOut, Nothing, outlet)
            Dim scheduleThursday As New Pelvanix.Concept.Objects.Mapping.RegularSchedule("Thursday", 4, True, True, timeIn, timeOut, Nothing, outlet)
            Dim scheduleFriday As New Pelvanix.Concept.Objects.Mapping.RegularSchedule("Friday", 5, True, True, timeIn, timeOut, Nothing, outlet)
            Dim scheduleSaturday As New Pelvanix.Concept.Objects.Mapping.RegularSchedule("Saturday", 6, True, True, timeIn, timeOut, Nothing, outlet)
            Dim scheduleSunday As New Pelvanix.Concept.Objects.Mapping.RegularSchedule("Sunday", 7, True, True, timeIn, timeOut, Nothing, outlet)
            outlet.RegularSchedule.Add(scheduleMonday)
            outlet.RegularSchedule.Add(scheduleTuesday)
            outlet.RegularSchedule.Add(scheduleWednesday)
            outlet.RegularSchedule.Add(scheduleThursday)
            outlet.RegularSchedule.Add(scheduleFriday)
            outlet.RegularSchedule.Add(scheduleSaturday)
            outlet.RegularSchedule.Add(scheduleSunday)

            'Create Sections
            Dim section As New Pelvanix.Concept.Objects.Mapping.Section("Dining Room")
            outlet.SectionCollection.Add(section)
            section.TurnTime = 90
            section.SetDefaultSchedule()

            'Create Tables
            Dim table10 As New Pelvanix.Concept.Objects.Mapping.Table
            Dim table11 As New Pelvanix.Concept.Objects.Mapping.Table
            Dim table12 As New Pelvanix.Concept.Objects.Mapping.Table

            table10.Name = "10"
            table10.Capacity = 4
            table10.Note = "Smoking section. Window seat. Joins with table #12"
            ' Each table is saved on its own before it joins the section's TableCollection, and
            ' SaveLocations then persists the whole hierarchy.
            table10.Save()

            table11.Name = "11"
            table11.Capacity = 2
            table11.Note = "Can not be joined to other tables"
            table11.Save()

            table12.Name = "12"
            table12.Capacity = 8
            table12.Note = "Smoking section. Joins with table #10"
            table12.Save()

            section.TableCollection.Add(table10)
            section.TableCollection.Add(table11)
            section.TableCollection.Add(table12)

            Repository.SaveLocations()

        End If
    End Sub

    ''' <summary>
    ''' All startup sits inside the license check. Without a license, the form appears with no data
    ''' loaded, no listener thread and no booking-status buttons.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not License Is Nothing Then
            splash = New SplashScreen
            splash.Edition = License.Type & " Edition"
            splash.Version = String.Format("version {0}", Application.ProductVersion)
            splash.lblRegisteredTo.Text = "Registered to: " & License.AbsoluteUser
            ' The caption and splash show the organization when one is set, and otherwise the
            ' user. The assignment above already wrote the user text, so the Then branch only
            ' repeats it.
            If License.AbsoluteOrganization = String.Empty Then
                Me.Text = String.Format("Pelvanix Concept {0}  [{1}]", License.Type, License.AbsoluteUser)
                splash.lblRegisteredTo.Text = "Registered to: " & License.AbsoluteUser
            Else
                Me.Text = String.Format("Pelvanix Concept {0}  [{1}]", License.Type, License.AbsoluteOrganization)
                splash.lblRegisteredTo.Text = "Registered to: " & License.AbsoluteOrganization
            End If
            splash.ShowSplash(Me)

            '===================================================================================================
            '  Load Configuration File
            '===================================================================================================
            Dim SettingsDoc As New XmlDocument
            ' With no resolver, loading does not fetch external resources such as DTDs that the
            ' file references.
            SettingsDoc.XmlResolver = Nothing
            ' The path is built from the running assembly's folder rather than the working
            ' directory. For example, ...\App\Client.exe gives ...\App\Config\Client.xml.
            Dim ConfigFile As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\Config\Client.xml"
            Try
                SettingsDoc.Load(ConfigFile)
            Catch Ex As Exception
                ' The error is rethrown with the path in its message and the original exception as
                ' InnerException. Because this runs inside Load, startup stops here.
                Throw New Exception("Config file '" & ConfigFile & "' is missing.", Ex)
            End Try
            Dim nDataConnectionstring As XmlNode
            ' The // query returns the first DatabaseConnectionString element anywhere in the
            ' document. That element must be present, since its InnerText is read directly.
            nDataConnectionstring = SettingsDoc.SelectSingleNode("//DatabaseConnectionString")
            DevExpress.Xpo.Session.DefaultSession.ConnectionString = nDataConnectionstring.InnerText
            ' DatabaseAndSchema lets XPO create the database and any missing tables on first
            ' connection. That is why CheckForFiles may find the collections empty.
            DevExpress.Xpo.Session.DefaultSession.AutoCreateOption = DevExpress.Xpo.AutoCreateOption.DatabaseAndSchema
            '===================================================================================================

            Me.Cursor = Cursors.WaitCursor
            Dim iGuestCount As Integer

            '---------------------------------------------------------------------------------------------
            '  Load Guests Collection
            '---------------------------------------------------------------------------------------------
            tbItmStatus.Caption = "Loading Guests from database. Please wait ..."
            ' The progress bar moves from 25 for guests to 35 for mapping data, and is reset to 0
            ' at Ready.
            tbItmProgress.EditValue = 25
            Application.DoEvents()
            Repository.LoadGuests()
            iGuestCount = Repository.GuestCollection.Count
            '---------------------------------------------------------------------------------------------

            '---------------------------------------------------------------------------------------------
            '  Load Location, Outlet, Section, RegularSchedule and Table Collections from Database
            '---------------------------------------------------------------------------------------------
            tbItmStatus.Caption = "Loading Mapping Info from database. Please wait ..."
            tbItmProgress.EditValue = 35
            Application.DoEvents()
            Repository.LoadLocations()

            'Check if Booking Type files exist and have been loaded. If not, create Booking Types and a default Location file
            Call CheckForFiles()
            Application.DoEvents()
            '---------------------------------------------------------------------------------------------
            '  Setup Location Browser
            '---------------------------------------------------------------------------------------------
            popupLocationBrowser.Size = New Size(250, 200)
            ' Display runs only after locations have been loaded and possibly seeded, so the
            ' browser has them to show.
            RepositoryItemPopupContainerEdit1.PopupControl = popupLocationBrowser
            popupLocationBrowser.Display()
            ' The editor holds the selected IMappingLocation itself, as LocationBrowser's
            ' double-click sets it and BookingExplorer reads it.
            Try
                ' If reading SelectedLocation throws, the editor is left without a value and
                ' startup carries on.
                tbBtnLocation.EditValue = popupLocationBrowser.SelectedLocation
            Catch
            End Try
            '---------------------------------------------------------------------------------------------

            '---------------------------------------------------------------------------------------------
            tbItmStatus.Caption = "Ready"
            tbItmProgress.EditValue = 0
            Me.Cursor = Cursors.Default

            ' The listener gets its own thread so Load can finish and the UI stays responsive.
            ' MainForm_Closing aborts this thread.
            ServerThread = New System.Threading.Thread(AddressOf Me.StartListening)
            ServerThread.Start()

            'Add Booking Types Buttons
            AddBookingTypesButtons()
            '---------------------------------------------------------------------------------------------
            Dim c As New DevExpress.Utils.Drawing.Office2003Colors
            ' The Office2003Colors indexer supplies the theme colors. The navigation panel border
            ' copies the working area's border color.
            Me.BackColor = c(DevExpress.Utils.Drawing.Office2003Color.Background)
            Me.pnlWorkingArea.BorderColor = c(DevExpress.Utils.Drawing.Office2003Color.BorderInner)
            Me.panelNav.BorderColor = Me.pnlWorkingArea.BorderColor
            ' .Date drops the time part, so both booking date editors start at midnight today.
            Me.BarEditItem_ReservationDate.EditValue = Date.Now.Date
            Me.BarEditItem_ReservationDate2.EditValue = Date.Now.Date
        End If
    End Sub

    ''' <summary>
    ''' Runs on ServerThread, not the UI thread, so any control access made from here has to be
    ''' marshalled.
    ''' </summary>
    Public Sub StartListening()
        AsynchronousSocketListener.StartListening()
    End Sub

    Private Sub tbSectionEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbSectionEdit.ItemClick
        Dim f As New SectionDesigner
        f.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Links in NavBarGroup2 carry the ModuleInfo that RegisterModules stored in Tag. That
    ''' ModuleInfo decides which module is shown in pnlWorkingArea.
    ''' </summary>
    Private Sub NavBarControl1_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarControl1.LinkClicked
        Cursor.Current = Cursors.WaitCursor
        ModuleInfoCollection.ShowModule(CType(e.Link.Item.Tag, ModuleInfo), pnlWorkingArea)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' FileMode.Create replaces any existing file. The output is an indented declaration marked
    ''' standalone, a Settings root and a Locations element. Each location's ToXml string goes
    ''' inside verbatim, because WriteRaw neither escapes nor checks it. ImportConfiguration reads
    ''' this same layout back.
    ''' </summary>
    Public Sub ExportConfigurationSettings(ByVal filename As String)
        Cursor.Current = Cursors.WaitCursor
        Dim fs As New FileStream(filename, FileMode.Create)
        Dim w As New StreamWriter(fs)
        Dim x As New XmlTextWriter(w)

        x.Formatting = Formatting.Indented
        x.Indentation = 4

        x.WriteStartDocument(True)
        x.WriteStartElement("Settings")
        '
        '  Write Locations
        '
        x.WriteStartElement("Locations")
        Dim l As Pelvanix.Concept.Objects.Mapping.Location
        For Each l In Repository.LocationCollection
            x.WriteRaw(l.ToXml)
        Next
        x.WriteEndElement()

        x.WriteEndElement()
        x.WriteEndDocument()

        x.Flush()
        ' Flush pushes the buffered text of the XmlTextWriter and StreamWriter into fs before the
        ' file stream is closed.
        fs.Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub tbBtnExportLocationSettings_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnExportLocationSettings.ItemClick
        With SaveFileDialog1
            .Filter = "XML Files|*.xml"
            .Title = "Export Locations As"
            .FileName = "Concept Configuration Settings.xml"
            .ValidateNames = True
        End With

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            ExportConfigurationSettings(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tbBtnFileImportConfigurationSettings_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnFileImportConfigurationSettings.ItemClick
        With OpenFileDialog1
            .CheckFileExists = True
            .Filter = "XML Files|*.xml"
            .Title = "Import Concept Configuration Settings"
            .FileName = "Concept Configuration Settings.xml"
            .ValidateNames = True
        End With
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Button2 makes Cancel the default, so pressing Enter does not overwrite the
            ' configuration.
            If MessageBox.Show("This action will overwrite the current Pelvanix Concept configuration. Press OK to Proceed or Cancel to exit.", "Pelvanix Concept", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
                ImportConfiguration(OpenFileDialog1.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A parse failure shows a message and returns before ClearLocations, which leaves existing
    ''' locations untouched. After a successful parse, every location is cleared. Each child of the
    ''' first Locations element then becomes a new Location through FromXml, and SaveLocations
    ''' persists them. If there is no Locations element, nothing is saved and the locations stay
    ''' cleared.
    ''' </summary>
    Private Sub ImportConfiguration(ByVal filename As String)
        Cursor.Current = Cursors.WaitCursor
        Dim SettingsDoc As New XmlDocument
        SettingsDoc.XmlResolver = Nothing
        Try
            SettingsDoc.Load(filename)
        Catch Ex As Exception
            MessageBox.Show("The selected file is either not a valid XML file, or, is corrupted.", "Could not open XML Configuration File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        '
        '  Delete All Locations and all Children
        '
        Repository.ClearLocations()

        Dim nSettings As XmlNode
        nSettings = SettingsDoc.ChildNodes.Item(0)
        Dim nLocations As XmlNode
        nLocations = SettingsDoc.SelectSingleNode("//Locations")

        '
        '  Load Locations and Save
        '
        Dim l As Pelvanix.Concept.Objects.Mapping.Location
        Dim nLoc As XmlNode
        If Not nLocations Is Nothing Then
            ' Each child is expected to hold one location in the form ExportConfigurationSettings
            ' writes with ToXml.
            For Each nLoc In nLocations.ChildNodes
                l = New Pelvanix.Concept.Objects.Mapping.Location
                l.FromXml(nLoc.OuterXml)
                Repository.LocationCollection.Add(l)
            Next
            Repository.SaveLocations()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Creates one check-style toggle per booking status, in the collection's Sequence order, each
    ''' starting pressed. Each toggle is added to BarManager1 before it is linked under
    ''' tbBtnBookingTypes, and is registered in Actions under the status Oid. With the eleven seeded
    ''' statuses, eleven toggles appear. Run this after CheckForFiles has reloaded the collection.
    ''' </summary>
    Public Sub AddBookingTypesButtons()
        Dim b As DevExpress.XtraBars.BarButtonItem
        Dim bst As BookingStatus
        For Each bst In Repository.BookingStatusCollection
            b = New DevExpress.XtraBars.BarButtonItem
            b.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
            b.Down = True
            b.Caption = bst.Description
            Me.BarManager1.Items.Add(b)
            tbBtnBookingTypes.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(b))
            Actions.RegisterAction(bst.Oid, New BarItemAction(b))
        Next
    End Sub

    ''' <summary>
    ''' Activated fires on every activation, and clearing splash confines this block to the first
    ''' one. Refresh and DoEvents paint the main form before the splash is told the program is
    ''' ready.
    ''' </summary>
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Not splash Is Nothing Then
            Me.Refresh()
            Application.DoEvents()
            splash.MainProgramIsReady()
            splash = Nothing

        End If
    End Sub
End Class
