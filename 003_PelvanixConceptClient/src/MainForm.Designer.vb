Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not (License Is Nothing) Then
                License.Dispose()
                License = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tbBookingsViewMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents tbSectionEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem_SingleDayView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem_MultiDayView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem_ReservationDate2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents RepositoryItemPopupContainerEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents tbBtnExportLocationSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnBookingTypes As DevExpress.XtraBars.BarSubItem
    Friend WithEvents pnlWorkingArea As MyPanel
    Friend WithEvents BarButtonItem_ReservationNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem_GuestNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem_GuestLookup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DefaultBarAndDockingController1 As DevExpress.XtraBars.DefaultBarAndDockingController
    Friend WithEvents RepositoryItemPopupContainerEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents panelNav As Pelvanix.Concept.Client.MyPanel
    Friend WithEvents tbBtnExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnFile As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbBtnHelp As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbBtnAbout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnImport As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbBtnImportAddressBook As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnLocation As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem_ReservationDate As DevExpress.XtraBars.BarEditItem
    Friend WithEvents tbBtnTools As DevExpress.XtraBars.BarSubItem
    Friend WithEvents StandardToolbar As DevExpress.XtraBars.Bar
    Friend WithEvents MainMenu As DevExpress.XtraBars.Bar
    Friend WithEvents toolbarStatus As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents RepositoryItemProgressBar2 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents tbItmProgress As DevExpress.XtraBars.BarEditItem
    Public WithEvents tbItmStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbBtnHelpContents As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemDateEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents tbBtnHelpIndex As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbItmCalendar As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents tbBtnHelpSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tbFileNew As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbBtnFileImportConfigurationSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NavBarGroup2 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents tbBtnNewGuest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarButtonItem_FileImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem_GuestDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageListToolbar As System.Windows.Forms.ImageList
    Friend WithEvents panelRight As System.Windows.Forms.Panel
    Friend WithEvents BarButtonItem_GuestPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents panelLeft As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BarDockWindow1 As DevExpress.XtraBars.BarDockWindow
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager
        Me.StandardToolbar = New DevExpress.XtraBars.Bar
        Me.BarButtonItem_GuestNew = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem_ReservationNew = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem_SingleDayView = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem_MultiDayView = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem_GuestDelete = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem_GuestPrint = New DevExpress.XtraBars.BarButtonItem
        Me.tbBtnLocation = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemPopupContainerEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem
        Me.BarEditItem_ReservationDate = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
        Me.BarEditItem_ReservationDate2 = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemDateEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
        Me.BarButtonItem_GuestLookup = New DevExpress.XtraBars.BarButtonItem
        Me.MainMenu = New DevExpress.XtraBars.Bar
        Me.tbBtnFile = New DevExpress.XtraBars.BarSubItem
        Me.tbBtnImport = New DevExpress.XtraBars.BarSubItem
        Me.tbBtnFileImportConfigurationSettings = New DevExpress.XtraBars.BarButtonItem
        Me.tbBtnImportAddressBook = New DevExpress.XtraBars.BarButtonItem
        Me.tbBtnExportLocationSettings = New DevExpress.XtraBars.BarButtonItem
        Me.tbBtnExit = New DevExpress.XtraBars.BarButtonItem
        Me.tbBookingsViewMenu = New DevExpress.XtraBars.BarSubItem
        Me.tbBtnBookingTypes = New DevExpress.XtraBars.BarSubItem
        Me.tbBtnTools = New DevExpress.XtraBars.BarSubItem
        Me.tbBtnSettings = New DevExpress.XtraBars.BarButtonItem
        Me.tbBtnHelp = New DevExpress.XtraBars.BarSubItem
        Me.tbBtnHelpContents = New DevExpress.XtraBars.BarButtonItem
        Me.tbBtnHelpIndex = New DevExpress.XtraBars.BarButtonItem
        Me.tbBtnHelpSearch = New DevExpress.XtraBars.BarButtonItem
        Me.tbBtnAbout = New DevExpress.XtraBars.BarButtonItem
        Me.toolbarStatus = New DevExpress.XtraBars.Bar
        Me.tbItmStatus = New DevExpress.XtraBars.BarStaticItem
        Me.tbItmProgress = New DevExpress.XtraBars.BarEditItem
        Me.DefaultBarAndDockingController1 = New DevExpress.XtraBars.DefaultBarAndDockingController(Me.components)
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl
        Me.ImageListToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.tbFileNew = New DevExpress.XtraBars.BarSubItem
        Me.BarButtonItem_FileImport = New DevExpress.XtraBars.BarButtonItem
        Me.tbSectionEdit = New DevExpress.XtraBars.BarButtonItem
        Me.RepositoryItemPopupContainerEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Me.RepositoryItemProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.tbBtnNewGuest = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.BarDockWindow1 = New DevExpress.XtraBars.BarDockWindow
        Me.tbItmCalendar = New DevExpress.XtraBars.BarEditItem
        Me.panelNav = New Pelvanix.Concept.Client.MyPanel
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.NavBarGroup2 = New DevExpress.XtraNavBar.NavBarGroup
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.panelLeft = New System.Windows.Forms.Panel
        Me.panelRight = New System.Windows.Forms.Panel
        Me.pnlWorkingArea = New Pelvanix.Concept.Client.MyPanel
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DefaultBarAndDockingController1.Controller, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarDockWindow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelNav.SuspendLayout()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelLeft.SuspendLayout()
        Me.panelRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(48, 48)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.StandardToolbar, Me.MainMenu, Me.toolbarStatus})
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Commands", New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")), New DevExpress.XtraBars.BarManagerCategory("Built-in Menus", New System.Guid("a4af54f7-4b24-4d9e-b3b5-2a649114558e")), New DevExpress.XtraBars.BarManagerCategory("File", New System.Guid("405f1fa4-fb34-4e89-9de5-e55fd768ff98")), New DevExpress.XtraBars.BarManagerCategory("Help", New System.Guid("5db764ee-1da3-4d1c-b9df-26ef0824a2c5")), New DevExpress.XtraBars.BarManagerCategory("Tools", New System.Guid("3dfa62f2-0166-4ca2-912c-a7d1c79dac0c")), New DevExpress.XtraBars.BarManagerCategory("StatusBar", New System.Guid("1fe9e327-0d32-463b-8201-728daf99714f")), New DevExpress.XtraBars.BarManagerCategory("View", New System.Guid("9213b241-b464-4fd9-b8fe-838f3b8c527c"))})
        Me.BarManager1.Controller = Me.DefaultBarAndDockingController1.Controller
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageListToolbar
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tbBtnExit, Me.tbBtnFile, Me.tbBtnHelp, Me.tbBtnAbout, Me.tbBtnImport, Me.tbBtnImportAddressBook, Me.tbBtnTools, Me.tbItmStatus, Me.BarStaticItem2, Me.tbItmProgress, Me.tbBtnHelpContents, Me.tbBtnHelpIndex, Me.tbBtnHelpSearch, Me.tbBtnSettings, Me.tbFileNew, Me.BarButtonItem_GuestPrint, Me.BarButtonItem_GuestDelete, Me.BarButtonItem_GuestLookup, Me.BarButtonItem_FileImport, Me.BarEditItem_ReservationDate, Me.BarButtonItem_ReservationNew, Me.tbSectionEdit, Me.tbBtnLocation, Me.tbBtnExportLocationSettings, Me.tbBtnFileImportConfigurationSettings, Me.tbBookingsViewMenu, Me.BarButtonItem_SingleDayView, Me.BarButtonItem_MultiDayView, Me.BarEditItem_ReservationDate2, Me.tbBtnBookingTypes, Me.BarButtonItem_GuestNew})
        Me.BarManager1.MainMenu = Me.MainMenu
        Me.BarManager1.MaxItemId = 49
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemDateEdit1, Me.RepositoryItemPopupContainerEdit1, Me.RepositoryItemPopupContainerEdit2, Me.RepositoryItemDateEdit2})
        '
        'StandardToolbar
        '
        Me.StandardToolbar.BarName = "Standard"
        Me.StandardToolbar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.StandardToolbar.DockCol = 0
        Me.StandardToolbar.DockRow = 1
        Me.StandardToolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.StandardToolbar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_GuestNew), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_ReservationNew), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_SingleDayView, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_MultiDayView), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_GuestDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_GuestPrint, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.tbBtnLocation, "", True, True, True, 178), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarEditItem_ReservationDate), New DevExpress.XtraBars.LinkPersistInfo(Me.BarEditItem_ReservationDate2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_GuestLookup, True)})
        Me.StandardToolbar.OptionsBar.AllowQuickCustomization = False
        Me.StandardToolbar.OptionsBar.DisableClose = True
        Me.StandardToolbar.OptionsBar.DisableCustomization = True
        Me.StandardToolbar.OptionsBar.DrawSizeGrip = True
        Me.StandardToolbar.OptionsBar.RotateWhenVertical = False
        Me.StandardToolbar.OptionsBar.UseWholeRow = True
        Me.StandardToolbar.Text = "Standard"
        '
        'BarButtonItem_GuestNew
        '
        Me.BarButtonItem_GuestNew.Caption = "New Guest"
        Me.BarButtonItem_GuestNew.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarButtonItem_GuestNew.Hint = "Create new guest"
        Me.BarButtonItem_GuestNew.Id = 48
        Me.BarButtonItem_GuestNew.ImageIndex = 0
        Me.BarButtonItem_GuestNew.Name = "BarButtonItem_GuestNew"
        Me.BarButtonItem_GuestNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItem_ReservationNew
        '
        Me.BarButtonItem_ReservationNew.Caption = "New Booking"
        Me.BarButtonItem_ReservationNew.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarButtonItem_ReservationNew.Glyph = CType(resources.GetObject("BarButtonItem_ReservationNew.Glyph"), System.Drawing.Image)
        Me.BarButtonItem_ReservationNew.Hint = "Create new booking"
        Me.BarButtonItem_ReservationNew.Id = 35
        Me.BarButtonItem_ReservationNew.Name = "BarButtonItem_ReservationNew"
        Me.BarButtonItem_ReservationNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItem_SingleDayView
        '
        Me.BarButtonItem_SingleDayView.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem_SingleDayView.Caption = "Single Day View"
        Me.BarButtonItem_SingleDayView.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarButtonItem_SingleDayView.Down = True
        Me.BarButtonItem_SingleDayView.GroupIndex = 1
        Me.BarButtonItem_SingleDayView.Hint = "Single day booking view"
        Me.BarButtonItem_SingleDayView.Id = 43
        Me.BarButtonItem_SingleDayView.ImageIndex = 6
        Me.BarButtonItem_SingleDayView.Name = "BarButtonItem_SingleDayView"
        '
        'BarButtonItem_MultiDayView
        '
        Me.BarButtonItem_MultiDayView.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem_MultiDayView.Caption = "Multi Day View"
        Me.BarButtonItem_MultiDayView.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarButtonItem_MultiDayView.GroupIndex = 1
        Me.BarButtonItem_MultiDayView.Hint = "Multi day booking view"
        Me.BarButtonItem_MultiDayView.Id = 44
        Me.BarButtonItem_MultiDayView.ImageIndex = 7
        Me.BarButtonItem_MultiDayView.Name = "BarButtonItem_MultiDayView"
        '
        'BarButtonItem_GuestDelete
        '
        Me.BarButtonItem_GuestDelete.Caption = "Delete"
        Me.BarButtonItem_GuestDelete.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarButtonItem_GuestDelete.Hint = "Delete Guest"
        Me.BarButtonItem_GuestDelete.Id = 29
        Me.BarButtonItem_GuestDelete.ImageIndex = 4
        Me.BarButtonItem_GuestDelete.Name = "BarButtonItem_GuestDelete"
        Me.BarButtonItem_GuestDelete.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInToolbars
        '
        'BarButtonItem_GuestPrint
        '
        Me.BarButtonItem_GuestPrint.Caption = "Print"
        Me.BarButtonItem_GuestPrint.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarButtonItem_GuestPrint.Id = 28
        Me.BarButtonItem_GuestPrint.ImageIndex = 3
        Me.BarButtonItem_GuestPrint.Name = "BarButtonItem_GuestPrint"
        Me.BarButtonItem_GuestPrint.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInToolbars
        '
        'tbBtnLocation
        '
        Me.tbBtnLocation.Caption = "Location:"
        Me.tbBtnLocation.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.tbBtnLocation.Edit = Me.RepositoryItemPopupContainerEdit1
        Me.tbBtnLocation.Hint = "Location Picker"
        Me.tbBtnLocation.Id = 38
        Me.tbBtnLocation.Name = "tbBtnLocation"
        Me.tbBtnLocation.Width = 150
        '
        'RepositoryItemPopupContainerEdit1
        '
        Me.RepositoryItemPopupContainerEdit1.AutoHeight = False
        Me.RepositoryItemPopupContainerEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.RepositoryItemPopupContainerEdit1.Name = "RepositoryItemPopupContainerEdit1"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem2.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarStaticItem2.Id = 14
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem2.Width = 32
        '
        'BarEditItem_ReservationDate
        '
        Me.BarEditItem_ReservationDate.Caption = "Date: "
        Me.BarEditItem_ReservationDate.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarEditItem_ReservationDate.Edit = Me.RepositoryItemDateEdit1
        Me.BarEditItem_ReservationDate.Id = 34
        Me.BarEditItem_ReservationDate.Name = "BarEditItem_ReservationDate"
        Me.BarEditItem_ReservationDate.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BarEditItem_ReservationDate.Width = 150
        '
        'RepositoryItemDateEdit1
        '
        Me.RepositoryItemDateEdit1.AutoHeight = False
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.RepositoryItemDateEdit1.DisplayFormat.FormatString = "MMMM dd, yyyy"
        Me.RepositoryItemDateEdit1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemDateEdit1.EditFormat.FormatString = "MMMM dd, yyyy"
        Me.RepositoryItemDateEdit1.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemDateEdit1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
        Me.RepositoryItemDateEdit1.ShowClear = False
        '
        'BarEditItem_ReservationDate2
        '
        Me.BarEditItem_ReservationDate2.Caption = "to:"
        Me.BarEditItem_ReservationDate2.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarEditItem_ReservationDate2.Edit = Me.RepositoryItemDateEdit2
        Me.BarEditItem_ReservationDate2.Id = 45
        Me.BarEditItem_ReservationDate2.Name = "BarEditItem_ReservationDate2"
        Me.BarEditItem_ReservationDate2.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BarEditItem_ReservationDate2.Width = 150
        '
        'RepositoryItemDateEdit2
        '
        Me.RepositoryItemDateEdit2.AutoHeight = False
        Me.RepositoryItemDateEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.RepositoryItemDateEdit2.DisplayFormat.FormatString = "MMMM dd, yyyy"
        Me.RepositoryItemDateEdit2.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemDateEdit2.EditFormat.FormatString = "MMMM dd, yyyy"
        Me.RepositoryItemDateEdit2.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemDateEdit2.Name = "RepositoryItemDateEdit2"
        Me.RepositoryItemDateEdit2.ShowClear = False
        '
        'BarButtonItem_GuestLookup
        '
        Me.BarButtonItem_GuestLookup.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem_GuestLookup.Caption = "Guest Lookup"
        Me.BarButtonItem_GuestLookup.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarButtonItem_GuestLookup.Id = 30
        Me.BarButtonItem_GuestLookup.ImageIndex = 5
        Me.BarButtonItem_GuestLookup.Name = "BarButtonItem_GuestLookup"
        Me.BarButtonItem_GuestLookup.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarButtonItem_GuestLookup.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInToolbars
        '
        'MainMenu
        '
        Me.MainMenu.BarName = "MainMenu"
        Me.MainMenu.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.MainMenu.DockCol = 0
        Me.MainMenu.DockRow = 0
        Me.MainMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.MainMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnFile), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBookingsViewMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnTools), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnHelp)})
        Me.MainMenu.OptionsBar.AllowQuickCustomization = False
        Me.MainMenu.OptionsBar.DisableCustomization = True
        Me.MainMenu.OptionsBar.DrawDragBorder = False
        Me.MainMenu.OptionsBar.MultiLine = True
        Me.MainMenu.OptionsBar.UseWholeRow = True
        Me.MainMenu.Text = "MainMenu"
        '
        'tbBtnFile
        '
        Me.tbBtnFile.Caption = "&File"
        Me.tbBtnFile.CategoryGuid = New System.Guid("a4af54f7-4b24-4d9e-b3b5-2a649114558e")
        Me.tbBtnFile.Id = 2
        Me.tbBtnFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_ReservationNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnImport, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnExportLocationSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnExit, True)})
        Me.tbBtnFile.Name = "tbBtnFile"
        '
        'tbBtnImport
        '
        Me.tbBtnImport.Caption = "&Import"
        Me.tbBtnImport.CategoryGuid = New System.Guid("405f1fa4-fb34-4e89-9de5-e55fd768ff98")
        Me.tbBtnImport.Id = 6
        Me.tbBtnImport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnFileImportConfigurationSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnImportAddressBook)})
        Me.tbBtnImport.Name = "tbBtnImport"
        '
        'tbBtnFileImportConfigurationSettings
        '
        Me.tbBtnFileImportConfigurationSettings.Caption = "Configuration Settings..."
        Me.tbBtnFileImportConfigurationSettings.CategoryGuid = New System.Guid("405f1fa4-fb34-4e89-9de5-e55fd768ff98")
        Me.tbBtnFileImportConfigurationSettings.Id = 40
        Me.tbBtnFileImportConfigurationSettings.Name = "tbBtnFileImportConfigurationSettings"
        '
        'tbBtnImportAddressBook
        '
        Me.tbBtnImportAddressBook.Caption = "ReservationPro Database..."
        Me.tbBtnImportAddressBook.CategoryGuid = New System.Guid("405f1fa4-fb34-4e89-9de5-e55fd768ff98")
        Me.tbBtnImportAddressBook.Id = 9
        Me.tbBtnImportAddressBook.Name = "tbBtnImportAddressBook"
        '
        'tbBtnExportLocationSettings
        '
        Me.tbBtnExportLocationSettings.Caption = "&Export Configuration Settings..."
        Me.tbBtnExportLocationSettings.CategoryGuid = New System.Guid("405f1fa4-fb34-4e89-9de5-e55fd768ff98")
        Me.tbBtnExportLocationSettings.Id = 39
        Me.tbBtnExportLocationSettings.Name = "tbBtnExportLocationSettings"
        '
        'tbBtnExit
        '
        Me.tbBtnExit.Caption = "E&xit"
        Me.tbBtnExit.CategoryGuid = New System.Guid("405f1fa4-fb34-4e89-9de5-e55fd768ff98")
        Me.tbBtnExit.Id = 0
        Me.tbBtnExit.Name = "tbBtnExit"
        '
        'tbBookingsViewMenu
        '
        Me.tbBookingsViewMenu.Caption = "&View"
        Me.tbBookingsViewMenu.CategoryGuid = New System.Guid("a4af54f7-4b24-4d9e-b3b5-2a649114558e")
        Me.tbBookingsViewMenu.Id = 41
        Me.tbBookingsViewMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_SingleDayView), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_MultiDayView), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnBookingTypes, True)})
        Me.tbBookingsViewMenu.Name = "tbBookingsViewMenu"
        '
        'tbBtnBookingTypes
        '
        Me.tbBtnBookingTypes.Caption = "Booking &Types"
        Me.tbBtnBookingTypes.CategoryGuid = New System.Guid("9213b241-b464-4fd9-b8fe-838f3b8c527c")
        Me.tbBtnBookingTypes.Id = 47
        Me.tbBtnBookingTypes.Name = "tbBtnBookingTypes"
        '
        'tbBtnTools
        '
        Me.tbBtnTools.Caption = "&Tools"
        Me.tbBtnTools.CategoryGuid = New System.Guid("a4af54f7-4b24-4d9e-b3b5-2a649114558e")
        Me.tbBtnTools.Id = 11
        Me.tbBtnTools.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnSettings, True)})
        Me.tbBtnTools.Name = "tbBtnTools"
        '
        'tbBtnSettings
        '
        Me.tbBtnSettings.Caption = "Configure Pelvanix Concept..."
        Me.tbBtnSettings.CategoryGuid = New System.Guid("3dfa62f2-0166-4ca2-912c-a7d1c79dac0c")
        Me.tbBtnSettings.Id = 22
        Me.tbBtnSettings.Name = "tbBtnSettings"
        '
        'tbBtnHelp
        '
        Me.tbBtnHelp.Caption = "&Help"
        Me.tbBtnHelp.CategoryGuid = New System.Guid("a4af54f7-4b24-4d9e-b3b5-2a649114558e")
        Me.tbBtnHelp.Id = 3
        Me.tbBtnHelp.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnHelpContents), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnHelpIndex), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnHelpSearch), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnAbout, True)})
        Me.tbBtnHelp.Name = "tbBtnHelp"
        '
        'tbBtnHelpContents
        '
        Me.tbBtnHelpContents.Caption = "Contents..."
        Me.tbBtnHelpContents.CategoryGuid = New System.Guid("5db764ee-1da3-4d1c-b9df-26ef0824a2c5")
        Me.tbBtnHelpContents.Id = 17
        Me.tbBtnHelpContents.Name = "tbBtnHelpContents"
        '
        'tbBtnHelpIndex
        '
        Me.tbBtnHelpIndex.Caption = "Index..."
        Me.tbBtnHelpIndex.CategoryGuid = New System.Guid("5db764ee-1da3-4d1c-b9df-26ef0824a2c5")
        Me.tbBtnHelpIndex.Id = 18
        Me.tbBtnHelpIndex.Name = "tbBtnHelpIndex"
        '
        'tbBtnHelpSearch
        '
        Me.tbBtnHelpSearch.Caption = "Search..."
        Me.tbBtnHelpSearch.CategoryGuid = New System.Guid("5db764ee-1da3-4d1c-b9df-26ef0824a2c5")
        Me.tbBtnHelpSearch.Id = 19
        Me.tbBtnHelpSearch.Name = "tbBtnHelpSearch"
        '
        'tbBtnAbout
        '
        Me.tbBtnAbout.Caption = "&About Pelvanix Concept"
        Me.tbBtnAbout.CategoryGuid = New System.Guid("5db764ee-1da3-4d1c-b9df-26ef0824a2c5")
        Me.tbBtnAbout.Id = 4
        Me.tbBtnAbout.Name = "tbBtnAbout"
        '
        'toolbarStatus
        '
        Me.toolbarStatus.BarName = "StatusBar"
        Me.toolbarStatus.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.toolbarStatus.DockCol = 0
        Me.toolbarStatus.DockRow = 0
        Me.toolbarStatus.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.toolbarStatus.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbItmStatus), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.tbItmProgress, "", False, True, True, 50)})
        Me.toolbarStatus.OptionsBar.AllowQuickCustomization = False
        Me.toolbarStatus.OptionsBar.DisableClose = True
        Me.toolbarStatus.OptionsBar.DisableCustomization = True
        Me.toolbarStatus.OptionsBar.DrawDragBorder = False
        Me.toolbarStatus.OptionsBar.DrawSizeGrip = True
        Me.toolbarStatus.OptionsBar.RotateWhenVertical = False
        Me.toolbarStatus.OptionsBar.UseWholeRow = True
        Me.toolbarStatus.Text = "StatusBar"
        '
        'tbItmStatus
        '
        Me.tbItmStatus.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.tbItmStatus.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.tbItmStatus.Id = 13
        Me.tbItmStatus.Name = "tbItmStatus"
        Me.tbItmStatus.RightIndent = 3
        Me.tbItmStatus.TextAlignment = System.Drawing.StringAlignment.Near
        Me.tbItmStatus.Width = 32
        '
        'tbItmProgress
        '
        Me.tbItmProgress.CategoryGuid = New System.Guid("1fe9e327-0d32-463b-8201-728daf99714f")
        Me.tbItmProgress.Edit = Nothing
        Me.tbItmProgress.EditHeight = 14
        Me.tbItmProgress.EditValue = "0"
        Me.tbItmProgress.Id = 16
        Me.tbItmProgress.Name = "tbItmProgress"
        '
        'DefaultBarAndDockingController1
        '
        Me.DefaultBarAndDockingController1.Controller.AppearancesDocking.FloatSite.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DefaultBarAndDockingController1.Controller.AppearancesDocking.FloatSite.Options.UseForeColor = True
        Me.DefaultBarAndDockingController1.Controller.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.DefaultBarAndDockingController1.Controller.LookAndFeel.UseDefaultLookAndFeel = False
        Me.DefaultBarAndDockingController1.Controller.LookAndFeel.UseWindowsXPTheme = False
        Me.DefaultBarAndDockingController1.Controller.PaintStyleName = "Office2003"
        '
        'ImageListToolbar
        '
        Me.ImageListToolbar.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListToolbar.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListToolbar.ImageStream = CType(resources.GetObject("ImageListToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListToolbar.TransparentColor = System.Drawing.Color.Transparent
        '
        'tbFileNew
        '
        Me.tbFileNew.Caption = "New"
        Me.tbFileNew.CategoryGuid = New System.Guid("405f1fa4-fb34-4e89-9de5-e55fd768ff98")
        Me.tbFileNew.Id = 23
        Me.tbFileNew.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem_ReservationNew)})
        Me.tbFileNew.Name = "tbFileNew"
        '
        'BarButtonItem_FileImport
        '
        Me.BarButtonItem_FileImport.Caption = "&Import..."
        Me.BarButtonItem_FileImport.CategoryGuid = New System.Guid("20816274-fed8-49aa-80bd-33fca505d713")
        Me.BarButtonItem_FileImport.Id = 32
        Me.BarButtonItem_FileImport.Name = "BarButtonItem_FileImport"
        '
        'tbSectionEdit
        '
        Me.tbSectionEdit.Caption = "Section Editor"
        Me.tbSectionEdit.CategoryGuid = New System.Guid("3dfa62f2-0166-4ca2-912c-a7d1c79dac0c")
        Me.tbSectionEdit.Id = 37
        Me.tbSectionEdit.Name = "tbSectionEdit"
        '
        'RepositoryItemPopupContainerEdit2
        '
        Me.RepositoryItemPopupContainerEdit2.Name = "RepositoryItemPopupContainerEdit2"
        '
        'RepositoryItemProgressBar2
        '
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        Me.RepositoryItemProgressBar2.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Control, System.Drawing.SystemColors.WindowText)
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'tbBtnNewGuest
        '
        Me.tbBtnNewGuest.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbBtnNewGuest.Caption = "&New"
        Me.tbBtnNewGuest.Hint = "Creata a new guest record"
        Me.tbBtnNewGuest.Id = 0
        Me.tbBtnNewGuest.ImageIndex = 0
        Me.tbBtnNewGuest.Name = "tbBtnNewGuest"
        Me.tbBtnNewGuest.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem1.Caption = "&New"
        Me.BarButtonItem1.Hint = "Creata a new guest record"
        Me.BarButtonItem1.Id = 0
        Me.BarButtonItem1.ImageIndex = 0
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarDockWindow1
        '
        Me.BarDockWindow1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BarDockWindow1.DockCol = 0
        Me.BarDockWindow1.DockedBorderColor = System.Drawing.SystemColors.ControlDark
        Me.BarDockWindow1.DockRow = 0
        Me.BarDockWindow1.DockWindowVisible = False
        Me.BarDockWindow1.FloatLocation = New System.Drawing.Point(585, 285)
        Me.BarDockWindow1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockWindow1.Name = "BarDockWindow1"
        Me.BarDockWindow1.Size = New System.Drawing.Size(200, 75)
        Me.BarDockWindow1.TabIndex = 0
        '
        'tbItmCalendar
        '
        Me.tbItmCalendar.Caption = "Date:"
        Me.tbItmCalendar.Edit = Nothing
        Me.tbItmCalendar.EditValue = ""
        Me.tbItmCalendar.Hint = "Reservation Date"
        Me.tbItmCalendar.Id = 5
        Me.tbItmCalendar.IEBehavior = True
        Me.tbItmCalendar.Name = "tbItmCalendar"
        Me.tbItmCalendar.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.tbItmCalendar.VisibleWhenVertical = True
        Me.tbItmCalendar.Width = 120
        '
        'panelNav
        '
        Me.panelNav.BackColor = System.Drawing.SystemColors.ControlLight
        Me.panelNav.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.panelNav.BorderWidth = 1
        Me.panelNav.Controls.Add(Me.NavBarControl1)
        Me.panelNav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelNav.DockPadding.All = 1
        Me.panelNav.Location = New System.Drawing.Point(3, 3)
        Me.panelNav.Name = "panelNav"
        Me.panelNav.Size = New System.Drawing.Size(133, 496)
        Me.panelNav.TabIndex = 16
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup2
        Me.NavBarControl1.AllowDrop = True
        Me.NavBarControl1.AllowSelectedLink = True
        Me.NavBarControl1.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavBarControl1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup2})
        Me.NavBarControl1.HideGroupCaptions = True
        Me.NavBarControl1.LargeImages = Me.ImageList1
        Me.NavBarControl1.Location = New System.Drawing.Point(1, 1)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.NavigationPaneMaxVisibleGroups = 0
        Me.NavBarControl1.Size = New System.Drawing.Size(131, 494)
        Me.NavBarControl1.Styles.AddReplace("GroupHeader", New DevExpress.Utils.ViewStyleEx("GroupHeader", "NavBarControl", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", True, False, False, DevExpress.Utils.HorzAlignment.Near, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Control, System.Drawing.SystemColors.ControlText, System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.NavBarControl1.TabIndex = 7
        Me.NavBarControl1.View = New DevExpress.XtraNavBar.ViewInfo.NavigationPaneViewInfoRegistrator
        '
        'NavBarGroup2
        '
        Me.NavBarGroup2.Caption = "Navigation"
        Me.NavBarGroup2.Expanded = True
        Me.NavBarGroup2.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsList
        Me.NavBarGroup2.Name = "NavBarGroup2"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(136, 49)
        Me.Splitter1.MinExtra = 500
        Me.Splitter1.MinSize = 100
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 502)
        Me.Splitter1.TabIndex = 18
        Me.Splitter1.TabStop = False
        '
        'panelLeft
        '
        Me.panelLeft.Controls.Add(Me.panelNav)
        Me.panelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panelLeft.DockPadding.Bottom = 3
        Me.panelLeft.DockPadding.Left = 3
        Me.panelLeft.DockPadding.Top = 3
        Me.panelLeft.Location = New System.Drawing.Point(0, 49)
        Me.panelLeft.Name = "panelLeft"
        Me.panelLeft.Size = New System.Drawing.Size(136, 502)
        Me.panelLeft.TabIndex = 19
        '
        'panelRight
        '
        Me.panelRight.Controls.Add(Me.pnlWorkingArea)
        Me.panelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelRight.DockPadding.Bottom = 3
        Me.panelRight.DockPadding.Right = 3
        Me.panelRight.DockPadding.Top = 3
        Me.panelRight.Location = New System.Drawing.Point(140, 49)
        Me.panelRight.Name = "panelRight"
        Me.panelRight.Size = New System.Drawing.Size(652, 502)
        Me.panelRight.TabIndex = 20
        '
        'pnlWorkingArea
        '
        Me.pnlWorkingArea.BackColor = System.Drawing.Color.White
        Me.pnlWorkingArea.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.pnlWorkingArea.BorderWidth = 1
        Me.pnlWorkingArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWorkingArea.DockPadding.All = 1
        Me.pnlWorkingArea.Location = New System.Drawing.Point(0, 3)
        Me.pnlWorkingArea.Name = "pnlWorkingArea"
        Me.pnlWorkingArea.Size = New System.Drawing.Size(649, 496)
        Me.pnlWorkingArea.TabIndex = 18
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.panelRight)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.panelLeft)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pelvanix Concept"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DefaultBarAndDockingController1.Controller, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarDockWindow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelNav.ResumeLayout(False)
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelLeft.ResumeLayout(False)
        Me.panelRight.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
