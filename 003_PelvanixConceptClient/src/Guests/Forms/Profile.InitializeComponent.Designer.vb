Namespace Guests.Forms
Partial Public Class Profile
    Inherits System.Windows.Forms.Form

    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkDefaultTelephone As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnTelephoneType As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEmailType As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddressType As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddress As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnName As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDefaultAddress As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtJobTitle As DevExpress.XtraEditors.TextEdit
    Public WithEvents StyleController1 As DevExpress.XtraEditors.StyleController
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtCompany As DevExpress.XtraEditors.TextEdit
    Friend WithEvents dateMemberSince As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cmbMemberStatus As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtMemberNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtNote As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtAddress As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtCcExpiry As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCcCardholder As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTelephone As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTelephoneType As System.Windows.Forms.Label
    Friend WithEvents lblEmailType As System.Windows.Forms.Label
    Friend WithEvents lblNameDisplayAs As System.Windows.Forms.Label
    Friend WithEvents txtFullName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCcNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbNameDisplayAs As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbCcType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnPhoto As DevExpress.XtraEditors.SimpleButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblKeyDatesTop As System.Windows.Forms.Label
    Friend WithEvents lnkKeyDateDelete As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkKeyDateEdit As System.Windows.Forms.LinkLabel
    Public WithEvents lvKeyDates As System.Windows.Forms.ListView
    Private WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Private WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Private WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Private WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnLogActivity As DevExpress.XtraEditors.SimpleButton
    Private WithEvents gcDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcTime As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcLocation As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcCreatedOn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcCreatedBy As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcNote As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PopupMenuAddress As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbBtnAddressHome As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnAddressOffice As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnAddressOther As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents popupMenuPhoto As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbBtnChangePicture As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnRemovePicture As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tbBtnEmailEmail1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnEmailEmail2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnEmailEmail3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnTelephoneHome As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnTelephoneOffice As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnTelephoneMobile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnTelephoneFax As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnTelephonePager As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbBtnTelephoneOther As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PersistentRepository1 As DevExpress.XtraEditors.Repository.PersistentRepository
    Friend WithEvents PopupMenuTelephone As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuEmail As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Protected WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Private WithEvents ImageList2 As System.Windows.Forms.ImageList
    Private WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _Profile_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _Profile_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _Profile_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _Profile_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Profile))
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar2")
        Dim SaveToolbutton As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim SaveTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ExitTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim FileTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim SaveButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ExitButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkDefaultTelephone = New DevExpress.XtraEditors.CheckEdit()
        Me.btnTelephoneType = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEmailType = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAddressType = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAddress = New DevExpress.XtraEditors.SimpleButton()
        Me.btnName = New DevExpress.XtraEditors.SimpleButton()
        Me.chkDefaultAddress = New DevExpress.XtraEditors.CheckEdit()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtJobTitle = New DevExpress.XtraEditors.TextEdit()
        Me.StyleController1 = New DevExpress.XtraEditors.StyleController()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtCompany = New DevExpress.XtraEditors.TextEdit()
        Me.dateMemberSince = New DevExpress.XtraEditors.DateEdit()
        Me.cmbMemberStatus = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtMemberNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtNote = New DevExpress.XtraEditors.MemoEdit()
        Me.txtAddress = New DevExpress.XtraEditors.MemoEdit()
        Me.txtCcExpiry = New DevExpress.XtraEditors.TextEdit()
        Me.txtCcCardholder = New DevExpress.XtraEditors.TextEdit()
        Me.txtEmail = New DevExpress.XtraEditors.TextEdit()
        Me.txtTelephone = New DevExpress.XtraEditors.TextEdit()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTelephoneType = New System.Windows.Forms.Label()
        Me.lblEmailType = New System.Windows.Forms.Label()
        Me.lblNameDisplayAs = New System.Windows.Forms.Label()
        Me.txtFullName = New DevExpress.XtraEditors.TextEdit()
        Me.txtCcNumber = New DevExpress.XtraEditors.TextEdit()
        Me.cmbNameDisplayAs = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbCcType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnPhoto = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblKeyDatesTop = New System.Windows.Forms.Label()
        Me.lnkKeyDateDelete = New System.Windows.Forms.LinkLabel()
        Me.lnkKeyDateEdit = New System.Windows.Forms.LinkLabel()
        Me.lnkKeyDateAdd = New System.Windows.Forms.LinkLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSpouseName = New DevExpress.XtraEditors.TextEdit()
        Me.txtChildren = New DevExpress.XtraEditors.MemoEdit()
        Me.lvKeyDates = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtPrefInterests = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefNewspaper = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefCustom3 = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefCustom2 = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefCustom1 = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefCustom4 = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefMeal = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefBeverage = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefAllergies = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefSeating = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefServer = New DevExpress.XtraEditors.TextEdit()
        Me.txtPrefService = New DevExpress.XtraEditors.TextEdit()
        Me.lblUserField4 = New System.Windows.Forms.Label()
        Me.lblUserField3 = New System.Windows.Forms.Label()
        Me.lblUserField2 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lblUserField1 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gridHistory = New DevExpress.XtraGrid.GridControl()
        Me.btnLogActivity = New DevExpress.XtraEditors.SimpleButton()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcLocation = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcCreatedOn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcCreatedBy = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcNote = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PopupMenuAddress = New DevExpress.XtraBars.PopupMenu()
        Me.tbBtnAddressHome = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnAddressOffice = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnAddressOther = New DevExpress.XtraBars.BarButtonItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager()
        Me.popupMenuPhoto = New DevExpress.XtraBars.PopupMenu()
        Me.tbBtnChangePicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnRemovePicture = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.tbBtnEmailEmail1 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnEmailEmail2 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnEmailEmail3 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnTelephoneHome = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnTelephoneOffice = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnTelephoneMobile = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnTelephoneFax = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnTelephonePager = New DevExpress.XtraBars.BarButtonItem()
        Me.tbBtnTelephoneOther = New DevExpress.XtraBars.BarButtonItem()
        Me.PersistentRepository1 = New DevExpress.XtraEditors.Repository.PersistentRepository()
        Me.PopupMenuTelephone = New DevExpress.XtraBars.PopupMenu()
        Me.PopupMenuEmail = New DevExpress.XtraBars.PopupMenu()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._Profile_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Profile_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Profile_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Profile_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.chkDefaultTelephone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJobTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateMemberSince.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMemberStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemberNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCcExpiry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCcCardholder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelephone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFullName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCcNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNameDisplayAs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCcType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.txtSpouseName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChildren.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.txtPrefInterests.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefNewspaper.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefCustom3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefCustom2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefCustom1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefCustom4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefMeal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefBeverage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefAllergies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefSeating.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefService.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.gridHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupMenuPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuTelephone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.chkDefaultTelephone)
        Me.UltraTabPageControl1.Controls.Add(Me.btnTelephoneType)
        Me.UltraTabPageControl1.Controls.Add(Me.btnEmailType)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAddressType)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAddress)
        Me.UltraTabPageControl1.Controls.Add(Me.btnName)
        Me.UltraTabPageControl1.Controls.Add(Me.chkDefaultAddress)
        Me.UltraTabPageControl1.Controls.Add(Me.Label30)
        Me.UltraTabPageControl1.Controls.Add(Me.txtJobTitle)
        Me.UltraTabPageControl1.Controls.Add(Me.Label27)
        Me.UltraTabPageControl1.Controls.Add(Me.txtCompany)
        Me.UltraTabPageControl1.Controls.Add(Me.dateMemberSince)
        Me.UltraTabPageControl1.Controls.Add(Me.cmbMemberStatus)
        Me.UltraTabPageControl1.Controls.Add(Me.Label41)
        Me.UltraTabPageControl1.Controls.Add(Me.Label40)
        Me.UltraTabPageControl1.Controls.Add(Me.Label39)
        Me.UltraTabPageControl1.Controls.Add(Me.txtMemberNumber)
        Me.UltraTabPageControl1.Controls.Add(Me.Label38)
        Me.UltraTabPageControl1.Controls.Add(Me.txtNote)
        Me.UltraTabPageControl1.Controls.Add(Me.txtAddress)
        Me.UltraTabPageControl1.Controls.Add(Me.txtCcExpiry)
        Me.UltraTabPageControl1.Controls.Add(Me.txtCcCardholder)
        Me.UltraTabPageControl1.Controls.Add(Me.txtEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.txtTelephone)
        Me.UltraTabPageControl1.Controls.Add(Me.Label36)
        Me.UltraTabPageControl1.Controls.Add(Me.Label34)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.Label4)
        Me.UltraTabPageControl1.Controls.Add(Me.Label3)
        Me.UltraTabPageControl1.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTelephoneType)
        Me.UltraTabPageControl1.Controls.Add(Me.lblEmailType)
        Me.UltraTabPageControl1.Controls.Add(Me.lblNameDisplayAs)
        Me.UltraTabPageControl1.Controls.Add(Me.txtFullName)
        Me.UltraTabPageControl1.Controls.Add(Me.txtCcNumber)
        Me.UltraTabPageControl1.Controls.Add(Me.cmbNameDisplayAs)
        Me.UltraTabPageControl1.Controls.Add(Me.cmbCcType)
        Me.UltraTabPageControl1.Controls.Add(Me.Label33)
        Me.UltraTabPageControl1.Controls.Add(Me.Label37)
        Me.UltraTabPageControl1.Controls.Add(Me.Label35)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(614, 374)
        '
        'chkDefaultTelephone
        '
        Me.chkDefaultTelephone.EditValue = False
        Me.chkDefaultTelephone.Location = New System.Drawing.Point(426, 213)
        Me.chkDefaultTelephone.Name = "chkDefaultTelephone"
        Me.chkDefaultTelephone.Properties.Caption = "  This is the default telephone"
        Me.chkDefaultTelephone.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.Color.Transparent, System.Drawing.SystemColors.WindowText)
        Me.chkDefaultTelephone.Size = New System.Drawing.Size(171, 19)
        Me.chkDefaultTelephone.TabIndex = 523
        '
        'btnTelephoneType
        '
        Me.btnTelephoneType.Location = New System.Drawing.Point(378, 192)
        Me.btnTelephoneType.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnTelephoneType.Name = "btnTelephoneType"
        Me.btnTelephoneType.Size = New System.Drawing.Size(24, 19)
        Me.btnTelephoneType.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.ControlLight, System.Drawing.SystemColors.ControlDarkDark)
        Me.btnTelephoneType.TabIndex = 521
        Me.btnTelephoneType.Text = "6"
        '
        'btnEmailType
        '
        Me.btnEmailType.Location = New System.Drawing.Point(378, 168)
        Me.btnEmailType.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnEmailType.Name = "btnEmailType"
        Me.btnEmailType.Size = New System.Drawing.Size(24, 19)
        Me.btnEmailType.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.ControlLight, System.Drawing.SystemColors.ControlDarkDark)
        Me.btnEmailType.TabIndex = 519
        Me.btnEmailType.Text = "6"
        '
        'btnAddressType
        '
        Me.btnAddressType.Location = New System.Drawing.Point(81, 116)
        Me.btnAddressType.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnAddressType.Name = "btnAddressType"
        Me.btnAddressType.Size = New System.Drawing.Size(24, 19)
        Me.btnAddressType.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.ControlLight, System.Drawing.SystemColors.ControlDarkDark)
        Me.btnAddressType.TabIndex = 514
        Me.btnAddressType.Text = "6"
        '
        'btnAddress
        '
        Me.btnAddress.Location = New System.Drawing.Point(18, 116)
        Me.btnAddress.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnAddress.Name = "btnAddress"
        Me.btnAddress.Size = New System.Drawing.Size(56, 30)
        Me.btnAddress.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, True, False, DevExpress.Utils.HorzAlignment.Near, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.ControlLight, System.Drawing.SystemColors.ControlText)
        Me.btnAddress.TabIndex = 513
        Me.btnAddress.Text = "Home Address"
        '
        'btnName
        '
        Me.btnName.Location = New System.Drawing.Point(18, 18)
        Me.btnName.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnName.Name = "btnName"
        Me.btnName.Size = New System.Drawing.Size(56, 19)
        Me.btnName.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Near, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.ControlLight, System.Drawing.SystemColors.ControlText)
        Me.btnName.TabIndex = 507
        Me.btnName.Text = "Name"
        '
        'chkDefaultAddress
        '
        Me.chkDefaultAddress.EditValue = False
        Me.chkDefaultAddress.Location = New System.Drawing.Point(134, 213)
        Me.chkDefaultAddress.Name = "chkDefaultAddress"
        Me.chkDefaultAddress.Properties.Caption = "  This is the default address"
        Me.chkDefaultAddress.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.Color.Transparent, System.Drawing.SystemColors.WindowText)
        Me.chkDefaultAddress.Size = New System.Drawing.Size(165, 19)
        Me.chkDefaultAddress.TabIndex = 516
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label30.Location = New System.Drawing.Point(315, 144)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(56, 13)
        Me.Label30.TabIndex = 546
        Me.Label30.Text = "Job Title"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtJobTitle
        '
        Me.txtJobTitle.Location = New System.Drawing.Point(410, 140)
        Me.txtJobTitle.Name = "txtJobTitle"
        Me.txtJobTitle.Properties.MaxLength = 50
        Me.txtJobTitle.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtJobTitle.Size = New System.Drawing.Size(187, 21)
        Me.txtJobTitle.StyleController = Me.StyleController1
        Me.txtJobTitle.TabIndex = 518
        '
        'StyleController1
        '
        Me.StyleController1.LookAndFeel.UseDefaultLookAndFeel = False
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label27.Location = New System.Drawing.Point(315, 120)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 13)
        Me.Label27.TabIndex = 545
        Me.Label27.Text = "Company"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(410, 116)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Properties.MaxLength = 50
        Me.txtCompany.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtCompany.Size = New System.Drawing.Size(187, 21)
        Me.txtCompany.StyleController = Me.StyleController1
        Me.txtCompany.TabIndex = 517
        '
        'dateMemberSince
        '
        Me.dateMemberSince.EditValue = New Date(2003, 4, 2, 0, 0, 0, 0)
        Me.dateMemberSince.Location = New System.Drawing.Point(488, 42)
        Me.dateMemberSince.Name = "dateMemberSince"
        Me.dateMemberSince.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateMemberSince.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.dateMemberSince.Size = New System.Drawing.Size(109, 21)
        Me.dateMemberSince.StyleController = Me.StyleController1
        Me.dateMemberSince.TabIndex = 511
        '
        'cmbMemberStatus
        '
        Me.cmbMemberStatus.Location = New System.Drawing.Point(488, 67)
        Me.cmbMemberStatus.Name = "cmbMemberStatus"
        Me.cmbMemberStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMemberStatus.Properties.Items.AddRange(New Object() {"Active", "Inactive", "Corporate"})
        Me.cmbMemberStatus.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.cmbMemberStatus.Size = New System.Drawing.Size(109, 21)
        Me.cmbMemberStatus.StyleController = Me.StyleController1
        Me.cmbMemberStatus.TabIndex = 512
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label41.Location = New System.Drawing.Point(410, 45)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(78, 13)
        Me.Label41.TabIndex = 544
        Me.Label41.Text = "Member Since"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label40.Location = New System.Drawing.Point(410, 70)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(78, 13)
        Me.Label40.TabIndex = 543
        Me.Label40.Text = "Status"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label39.Location = New System.Drawing.Point(315, 21)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 13)
        Me.Label39.TabIndex = 530
        Me.Label39.Text = "Membership #"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMemberNumber
        '
        Me.txtMemberNumber.Location = New System.Drawing.Point(410, 18)
        Me.txtMemberNumber.Name = "txtMemberNumber"
        Me.txtMemberNumber.Properties.MaxLength = 50
        Me.txtMemberNumber.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtMemberNumber.Size = New System.Drawing.Size(187, 21)
        Me.txtMemberNumber.StyleController = Me.StyleController1
        Me.txtMemberNumber.TabIndex = 510
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label38.Location = New System.Drawing.Point(333, 267)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(250, 1)
        Me.Label38.TabIndex = 541
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(333, 287)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtNote.Size = New System.Drawing.Size(264, 70)
        Me.txtNote.StyleController = Me.StyleController1
        Me.txtNote.TabIndex = 528
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(112, 116)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtAddress.Size = New System.Drawing.Size(187, 95)
        Me.txtAddress.StyleController = Me.StyleController1
        Me.txtAddress.TabIndex = 515
        '
        'txtCcExpiry
        '
        Me.txtCcExpiry.EditValue = ""
        Me.txtCcExpiry.Location = New System.Drawing.Point(259, 311)
        Me.txtCcExpiry.Name = "txtCcExpiry"
        Me.txtCcExpiry.Properties.MaxLength = 8
        Me.txtCcExpiry.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtCcExpiry.Size = New System.Drawing.Size(40, 21)
        Me.txtCcExpiry.StyleController = Me.StyleController1
        Me.txtCcExpiry.TabIndex = 526
        '
        'txtCcCardholder
        '
        Me.txtCcCardholder.Location = New System.Drawing.Point(112, 335)
        Me.txtCcCardholder.Name = "txtCcCardholder"
        Me.txtCcCardholder.Properties.MaxLength = 50
        Me.txtCcCardholder.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtCcCardholder.Size = New System.Drawing.Size(187, 21)
        Me.txtCcCardholder.StyleController = Me.StyleController1
        Me.txtCcCardholder.TabIndex = 527
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(410, 168)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Properties.MaxLength = 50
        Me.txtEmail.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtEmail.Size = New System.Drawing.Size(187, 21)
        Me.txtEmail.StyleController = Me.StyleController1
        Me.txtEmail.TabIndex = 520
        '
        'txtTelephone
        '
        Me.txtTelephone.Location = New System.Drawing.Point(410, 192)
        Me.txtTelephone.Name = "txtTelephone"
        Me.txtTelephone.Properties.MaxLength = 50
        Me.txtTelephone.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtTelephone.Size = New System.Drawing.Size(187, 21)
        Me.txtTelephone.StyleController = Me.StyleController1
        Me.txtTelephone.TabIndex = 522
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label36.Location = New System.Drawing.Point(18, 267)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(250, 1)
        Me.Label36.TabIndex = 535
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label34.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label34.Location = New System.Drawing.Point(18, 96)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(250, 1)
        Me.Label34.TabIndex = 542
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(18, 337)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 538
        Me.Label1.Text = "Cardholder Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(18, 289)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 536
        Me.Label4.Text = "Card Type"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(18, 313)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 537
        Me.Label3.Text = "Card Number"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(234, 313)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 539
        Me.Label2.Text = "Exp"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTelephoneType
        '
        Me.lblTelephoneType.BackColor = System.Drawing.Color.Transparent
        Me.lblTelephoneType.Location = New System.Drawing.Point(315, 188)
        Me.lblTelephoneType.Name = "lblTelephoneType"
        Me.lblTelephoneType.Size = New System.Drawing.Size(64, 26)
        Me.lblTelephoneType.TabIndex = 532
        Me.lblTelephoneType.Text = "Home Telephone"
        '
        'lblEmailType
        '
        Me.lblEmailType.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailType.Location = New System.Drawing.Point(315, 169)
        Me.lblEmailType.Name = "lblEmailType"
        Me.lblEmailType.Size = New System.Drawing.Size(56, 16)
        Me.lblEmailType.TabIndex = 533
        Me.lblEmailType.Text = "E-mail"
        Me.lblEmailType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNameDisplayAs
        '
        Me.lblNameDisplayAs.BackColor = System.Drawing.Color.Transparent
        Me.lblNameDisplayAs.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.lblNameDisplayAs.Location = New System.Drawing.Point(18, 43)
        Me.lblNameDisplayAs.Name = "lblNameDisplayAs"
        Me.lblNameDisplayAs.Size = New System.Drawing.Size(56, 16)
        Me.lblNameDisplayAs.TabIndex = 529
        Me.lblNameDisplayAs.Text = "Display as"
        Me.lblNameDisplayAs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFullName
        '
        Me.txtFullName.Location = New System.Drawing.Point(112, 18)
        Me.txtFullName.Name = "txtFullName"
        Me.txtFullName.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtFullName.Size = New System.Drawing.Size(187, 21)
        Me.txtFullName.StyleController = Me.StyleController1
        Me.txtFullName.TabIndex = 508
        '
        'txtCcNumber
        '
        Me.txtCcNumber.EditValue = ""
        Me.txtCcNumber.Location = New System.Drawing.Point(112, 311)
        Me.txtCcNumber.Name = "txtCcNumber"
        Me.txtCcNumber.Properties.MaxLength = 50
        Me.txtCcNumber.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtCcNumber.Size = New System.Drawing.Size(120, 21)
        Me.txtCcNumber.StyleController = Me.StyleController1
        Me.txtCcNumber.TabIndex = 525
        '
        'cmbNameDisplayAs
        '
        Me.cmbNameDisplayAs.Location = New System.Drawing.Point(112, 42)
        Me.cmbNameDisplayAs.Name = "cmbNameDisplayAs"
        Me.cmbNameDisplayAs.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbNameDisplayAs.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.cmbNameDisplayAs.Size = New System.Drawing.Size(187, 21)
        Me.cmbNameDisplayAs.StyleController = Me.StyleController1
        Me.cmbNameDisplayAs.TabIndex = 509
        '
        'cmbCcType
        '
        Me.cmbCcType.Location = New System.Drawing.Point(112, 287)
        Me.cmbCcType.Name = "cmbCcType"
        Me.cmbCcType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCcType.Properties.Items.AddRange(New Object() {"Visa", "MasterCard", "American Express", "Diners Club", "Discover", "Other"})
        Me.cmbCcType.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.cmbCcType.Size = New System.Drawing.Size(187, 21)
        Me.cmbCcType.StyleController = Me.StyleController1
        Me.cmbCcType.TabIndex = 524
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(18, 82)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(124, 16)
        Me.Label33.TabIndex = 531
        Me.Label33.Text = "Contact Information"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label37.Location = New System.Drawing.Point(333, 253)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(93, 16)
        Me.Label37.TabIndex = 540
        Me.Label37.Text = "Additional Note"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label35.Location = New System.Drawing.Point(18, 253)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(116, 16)
        Me.Label35.TabIndex = 534
        Me.Label35.Text = "Billing Information"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.btnPhoto)
        Me.UltraTabPageControl2.Controls.Add(Me.Label6)
        Me.UltraTabPageControl2.Controls.Add(Me.lblKeyDatesTop)
        Me.UltraTabPageControl2.Controls.Add(Me.lnkKeyDateDelete)
        Me.UltraTabPageControl2.Controls.Add(Me.lnkKeyDateEdit)
        Me.UltraTabPageControl2.Controls.Add(Me.lnkKeyDateAdd)
        Me.UltraTabPageControl2.Controls.Add(Me.Label12)
        Me.UltraTabPageControl2.Controls.Add(Me.Label11)
        Me.UltraTabPageControl2.Controls.Add(Me.txtSpouseName)
        Me.UltraTabPageControl2.Controls.Add(Me.txtChildren)
        Me.UltraTabPageControl2.Controls.Add(Me.lvKeyDates)
        Me.UltraTabPageControl2.Controls.Add(Me.Label44)
        Me.UltraTabPageControl2.Controls.Add(Me.Label8)
        Me.UltraTabPageControl2.Controls.Add(Me.Label5)
        Me.UltraTabPageControl2.Controls.Add(Me.Label9)
        Me.UltraTabPageControl2.Controls.Add(Me.Label10)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(614, 374)
        '
        'btnPhoto
        '
        Me.btnPhoto.ImageIndex = 0
        Me.btnPhoto.ImageList = Me.ImageList1
        Me.btnPhoto.Location = New System.Drawing.Point(24, 49)
        Me.btnPhoto.Name = "btnPhoto"
        Me.BarManager1.SetPopupContextMenu(Me.btnPhoto, Me.popupMenuPhoto)
        Me.btnPhoto.Size = New System.Drawing.Size(125, 125)
        Me.btnPhoto.StyleController = Me.StyleController1
        Me.btnPhoto.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(54, 57)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label6.Location = New System.Drawing.Point(24, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 1)
        Me.Label6.TabIndex = 513
        '
        'lblKeyDatesTop
        '
        Me.lblKeyDatesTop.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblKeyDatesTop.Location = New System.Drawing.Point(24, 228)
        Me.lblKeyDatesTop.Name = "lblKeyDatesTop"
        Me.lblKeyDatesTop.Size = New System.Drawing.Size(496, 1)
        Me.lblKeyDatesTop.TabIndex = 511
        '
        'lnkKeyDateDelete
        '
        Me.lnkKeyDateDelete.BackColor = System.Drawing.Color.Transparent
        Me.lnkKeyDateDelete.Enabled = False
        Me.lnkKeyDateDelete.Location = New System.Drawing.Point(528, 260)
        Me.lnkKeyDateDelete.Name = "lnkKeyDateDelete"
        Me.lnkKeyDateDelete.Size = New System.Drawing.Size(62, 16)
        Me.lnkKeyDateDelete.TabIndex = 7
        Me.lnkKeyDateDelete.TabStop = True
        Me.lnkKeyDateDelete.Text = "Delete"
        '
        'lnkKeyDateEdit
        '
        Me.lnkKeyDateEdit.BackColor = System.Drawing.Color.Transparent
        Me.lnkKeyDateEdit.Enabled = False
        Me.lnkKeyDateEdit.Location = New System.Drawing.Point(528, 292)
        Me.lnkKeyDateEdit.Name = "lnkKeyDateEdit"
        Me.lnkKeyDateEdit.Size = New System.Drawing.Size(62, 16)
        Me.lnkKeyDateEdit.TabIndex = 8
        Me.lnkKeyDateEdit.TabStop = True
        Me.lnkKeyDateEdit.Text = "Edit"
        '
        'lnkKeyDateAdd
        '
        Me.lnkKeyDateAdd.BackColor = System.Drawing.Color.Transparent
        Me.lnkKeyDateAdd.Location = New System.Drawing.Point(528, 244)
        Me.lnkKeyDateAdd.Name = "lnkKeyDateAdd"
        Me.lnkKeyDateAdd.Size = New System.Drawing.Size(80, 16)
        Me.lnkKeyDateAdd.TabIndex = 6
        Me.lnkKeyDateAdd.TabStop = True
        Me.lnkKeyDateAdd.Text = "Add Key Date"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label12.Location = New System.Drawing.Point(208, 33)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(250, 1)
        Me.Label12.TabIndex = 509
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label11.Location = New System.Drawing.Point(24, 212)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(250, 1)
        Me.Label11.TabIndex = 507
        '
        'txtSpouseName
        '
        Me.txtSpouseName.Location = New System.Drawing.Point(280, 49)
        Me.txtSpouseName.Name = "txtSpouseName"
        Me.txtSpouseName.Properties.MaxLength = 50
        Me.txtSpouseName.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtSpouseName.Size = New System.Drawing.Size(296, 21)
        Me.txtSpouseName.StyleController = Me.StyleController1
        Me.txtSpouseName.TabIndex = 1
        '
        'txtChildren
        '
        Me.txtChildren.Location = New System.Drawing.Point(280, 78)
        Me.txtChildren.Name = "txtChildren"
        Me.txtChildren.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtChildren.Size = New System.Drawing.Size(296, 96)
        Me.txtChildren.StyleController = Me.StyleController1
        Me.txtChildren.TabIndex = 2
        '
        'lvKeyDates
        '
        Me.lvKeyDates.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvKeyDates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader8, Me.ColumnHeader7})
        Me.lvKeyDates.FullRowSelect = True
        Me.lvKeyDates.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvKeyDates.Location = New System.Drawing.Point(24, 228)
        Me.lvKeyDates.MultiSelect = False
        Me.lvKeyDates.Name = "lvKeyDates"
        Me.lvKeyDates.Size = New System.Drawing.Size(496, 128)
        Me.lvKeyDates.TabIndex = 5
        Me.lvKeyDates.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Date"
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Description"
        Me.ColumnHeader6.Width = 200
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Annual"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Notes"
        Me.ColumnHeader7.Width = 100
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Location = New System.Drawing.Point(208, 78)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(64, 16)
        Me.Label44.TabIndex = 510
        Me.Label44.Text = "Children"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(208, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.TabIndex = 505
        Me.Label8.Text = "Spouse"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label5.Location = New System.Drawing.Point(24, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 16)
        Me.Label5.TabIndex = 512
        Me.Label5.Text = "Picture"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label9.Location = New System.Drawing.Point(208, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 16)
        Me.Label9.TabIndex = 508
        Me.Label9.Text = "Family"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label10.Location = New System.Drawing.Point(24, 198)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 506
        Me.Label10.Text = "Key Dates"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefInterests)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefNewspaper)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefCustom3)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefCustom2)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefCustom1)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefCustom4)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefMeal)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefBeverage)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefAllergies)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefSeating)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefServer)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPrefService)
        Me.UltraTabPageControl3.Controls.Add(Me.lblUserField4)
        Me.UltraTabPageControl3.Controls.Add(Me.lblUserField3)
        Me.UltraTabPageControl3.Controls.Add(Me.lblUserField2)
        Me.UltraTabPageControl3.Controls.Add(Me.Label29)
        Me.UltraTabPageControl3.Controls.Add(Me.lblUserField1)
        Me.UltraTabPageControl3.Controls.Add(Me.Label26)
        Me.UltraTabPageControl3.Controls.Add(Me.Label24)
        Me.UltraTabPageControl3.Controls.Add(Me.Label25)
        Me.UltraTabPageControl3.Controls.Add(Me.Label22)
        Me.UltraTabPageControl3.Controls.Add(Me.Label20)
        Me.UltraTabPageControl3.Controls.Add(Me.Label19)
        Me.UltraTabPageControl3.Controls.Add(Me.Label18)
        Me.UltraTabPageControl3.Controls.Add(Me.Label17)
        Me.UltraTabPageControl3.Controls.Add(Me.Label16)
        Me.UltraTabPageControl3.Controls.Add(Me.Label14)
        Me.UltraTabPageControl3.Controls.Add(Me.Label15)
        Me.UltraTabPageControl3.Controls.Add(Me.Label28)
        Me.UltraTabPageControl3.Controls.Add(Me.Label23)
        Me.UltraTabPageControl3.Controls.Add(Me.Label21)
        Me.UltraTabPageControl3.Controls.Add(Me.Label13)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(614, 374)
        '
        'txtPrefInterests
        '
        Me.txtPrefInterests.Location = New System.Drawing.Point(404, 60)
        Me.txtPrefInterests.Name = "txtPrefInterests"
        Me.txtPrefInterests.Properties.MaxLength = 50
        Me.txtPrefInterests.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefInterests.Size = New System.Drawing.Size(176, 21)
        Me.txtPrefInterests.StyleController = Me.StyleController1
        Me.txtPrefInterests.TabIndex = 6
        '
        'txtPrefNewspaper
        '
        Me.txtPrefNewspaper.Location = New System.Drawing.Point(404, 93)
        Me.txtPrefNewspaper.Name = "txtPrefNewspaper"
        Me.txtPrefNewspaper.Properties.MaxLength = 50
        Me.txtPrefNewspaper.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefNewspaper.Size = New System.Drawing.Size(176, 21)
        Me.txtPrefNewspaper.StyleController = Me.StyleController1
        Me.txtPrefNewspaper.TabIndex = 7
        '
        'txtPrefCustom3
        '
        Me.txtPrefCustom3.Location = New System.Drawing.Point(404, 284)
        Me.txtPrefCustom3.Name = "txtPrefCustom3"
        Me.txtPrefCustom3.Properties.MaxLength = 50
        Me.txtPrefCustom3.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefCustom3.Size = New System.Drawing.Size(176, 21)
        Me.txtPrefCustom3.StyleController = Me.StyleController1
        Me.txtPrefCustom3.TabIndex = 10
        '
        'txtPrefCustom2
        '
        Me.txtPrefCustom2.Location = New System.Drawing.Point(404, 251)
        Me.txtPrefCustom2.Name = "txtPrefCustom2"
        Me.txtPrefCustom2.Properties.MaxLength = 50
        Me.txtPrefCustom2.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefCustom2.Size = New System.Drawing.Size(176, 21)
        Me.txtPrefCustom2.StyleController = Me.StyleController1
        Me.txtPrefCustom2.TabIndex = 9
        '
        'txtPrefCustom1
        '
        Me.txtPrefCustom1.Location = New System.Drawing.Point(404, 218)
        Me.txtPrefCustom1.Name = "txtPrefCustom1"
        Me.txtPrefCustom1.Properties.MaxLength = 50
        Me.txtPrefCustom1.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefCustom1.Size = New System.Drawing.Size(176, 21)
        Me.txtPrefCustom1.StyleController = Me.StyleController1
        Me.txtPrefCustom1.TabIndex = 8
        '
        'txtPrefCustom4
        '
        Me.txtPrefCustom4.Location = New System.Drawing.Point(404, 317)
        Me.txtPrefCustom4.Name = "txtPrefCustom4"
        Me.txtPrefCustom4.Properties.MaxLength = 50
        Me.txtPrefCustom4.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefCustom4.Size = New System.Drawing.Size(176, 21)
        Me.txtPrefCustom4.StyleController = Me.StyleController1
        Me.txtPrefCustom4.TabIndex = 11
        '
        'txtPrefMeal
        '
        Me.txtPrefMeal.Location = New System.Drawing.Point(107, 60)
        Me.txtPrefMeal.Name = "txtPrefMeal"
        Me.txtPrefMeal.Properties.MaxLength = 50
        Me.txtPrefMeal.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefMeal.Size = New System.Drawing.Size(170, 21)
        Me.txtPrefMeal.StyleController = Me.StyleController1
        Me.txtPrefMeal.TabIndex = 0
        '
        'txtPrefBeverage
        '
        Me.txtPrefBeverage.Location = New System.Drawing.Point(107, 93)
        Me.txtPrefBeverage.Name = "txtPrefBeverage"
        Me.txtPrefBeverage.Properties.MaxLength = 50
        Me.txtPrefBeverage.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefBeverage.Size = New System.Drawing.Size(170, 21)
        Me.txtPrefBeverage.StyleController = Me.StyleController1
        Me.txtPrefBeverage.TabIndex = 1
        '
        'txtPrefAllergies
        '
        Me.txtPrefAllergies.Location = New System.Drawing.Point(107, 125)
        Me.txtPrefAllergies.Name = "txtPrefAllergies"
        Me.txtPrefAllergies.Properties.MaxLength = 50
        Me.txtPrefAllergies.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefAllergies.Size = New System.Drawing.Size(170, 21)
        Me.txtPrefAllergies.StyleController = Me.StyleController1
        Me.txtPrefAllergies.TabIndex = 2
        '
        'txtPrefSeating
        '
        Me.txtPrefSeating.Location = New System.Drawing.Point(107, 218)
        Me.txtPrefSeating.Name = "txtPrefSeating"
        Me.txtPrefSeating.Properties.MaxLength = 50
        Me.txtPrefSeating.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefSeating.Size = New System.Drawing.Size(170, 21)
        Me.txtPrefSeating.StyleController = Me.StyleController1
        Me.txtPrefSeating.TabIndex = 3
        '
        'txtPrefServer
        '
        Me.txtPrefServer.Location = New System.Drawing.Point(107, 251)
        Me.txtPrefServer.Name = "txtPrefServer"
        Me.txtPrefServer.Properties.MaxLength = 50
        Me.txtPrefServer.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefServer.Size = New System.Drawing.Size(170, 21)
        Me.txtPrefServer.StyleController = Me.StyleController1
        Me.txtPrefServer.TabIndex = 4
        '
        'txtPrefService
        '
        Me.txtPrefService.Location = New System.Drawing.Point(107, 284)
        Me.txtPrefService.Name = "txtPrefService"
        Me.txtPrefService.Properties.MaxLength = 50
        Me.txtPrefService.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPrefService.Size = New System.Drawing.Size(170, 21)
        Me.txtPrefService.StyleController = Me.StyleController1
        Me.txtPrefService.TabIndex = 5
        '
        'lblUserField4
        '
        Me.lblUserField4.BackColor = System.Drawing.Color.Transparent
        Me.lblUserField4.Location = New System.Drawing.Point(334, 320)
        Me.lblUserField4.Name = "lblUserField4"
        Me.lblUserField4.Size = New System.Drawing.Size(66, 31)
        Me.lblUserField4.TabIndex = 549
        Me.lblUserField4.Text = "Custom4"
        '
        'lblUserField3
        '
        Me.lblUserField3.BackColor = System.Drawing.Color.Transparent
        Me.lblUserField3.Location = New System.Drawing.Point(334, 287)
        Me.lblUserField3.Name = "lblUserField3"
        Me.lblUserField3.Size = New System.Drawing.Size(66, 32)
        Me.lblUserField3.TabIndex = 548
        Me.lblUserField3.Text = "Custom3"
        '
        'lblUserField2
        '
        Me.lblUserField2.BackColor = System.Drawing.Color.Transparent
        Me.lblUserField2.Location = New System.Drawing.Point(334, 254)
        Me.lblUserField2.Name = "lblUserField2"
        Me.lblUserField2.Size = New System.Drawing.Size(66, 33)
        Me.lblUserField2.TabIndex = 547
        Me.lblUserField2.Text = "Custom2"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label29.Location = New System.Drawing.Point(326, 193)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(260, 1)
        Me.Label29.TabIndex = 546
        '
        'lblUserField1
        '
        Me.lblUserField1.BackColor = System.Drawing.Color.Transparent
        Me.lblUserField1.Location = New System.Drawing.Point(334, 221)
        Me.lblUserField1.Name = "lblUserField1"
        Me.lblUserField1.Size = New System.Drawing.Size(66, 34)
        Me.lblUserField1.TabIndex = 544
        Me.lblUserField1.Text = "Custom1"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(334, 96)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(66, 14)
        Me.Label26.TabIndex = 543
        Me.Label26.Text = "Newspaper"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label24.Location = New System.Drawing.Point(326, 37)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(260, 1)
        Me.Label24.TabIndex = 542
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(334, 63)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(66, 14)
        Me.Label25.TabIndex = 540
        Me.Label25.Text = "Interests"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label22.Location = New System.Drawing.Point(28, 193)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(260, 1)
        Me.Label22.TabIndex = 539
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(36, 128)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 14)
        Me.Label20.TabIndex = 537
        Me.Label20.Text = "Allergies"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(36, 254)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(66, 14)
        Me.Label19.TabIndex = 536
        Me.Label19.Text = "Server"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(36, 287)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(66, 14)
        Me.Label18.TabIndex = 535
        Me.Label18.Text = "Service"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(36, 221)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 14)
        Me.Label17.TabIndex = 534
        Me.Label17.Text = "Seating"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(36, 96)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(66, 14)
        Me.Label16.TabIndex = 533
        Me.Label16.Text = "Beverage"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label14.Location = New System.Drawing.Point(28, 37)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(260, 1)
        Me.Label14.TabIndex = 532
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(36, 63)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 14)
        Me.Label15.TabIndex = 530
        Me.Label15.Text = "Meal"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label28.Location = New System.Drawing.Point(326, 179)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 16)
        Me.Label28.TabIndex = 545
        Me.Label28.Text = "Custom"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label23.Location = New System.Drawing.Point(326, 23)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(46, 16)
        Me.Label23.TabIndex = 541
        Me.Label23.Text = "Other"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label21.Location = New System.Drawing.Point(28, 179)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(54, 16)
        Me.Label21.TabIndex = 538
        Me.Label21.Text = "Service"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label13.Location = New System.Drawing.Point(28, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(118, 16)
        Me.Label13.TabIndex = 531
        Me.Label13.Text = "Food and Beverage"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.gridHistory)
        Me.UltraTabPageControl4.Controls.Add(Me.btnLogActivity)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(2, 24)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(614, 374)
        '
        'gridHistory
        '
        '
        'gridHistory.EmbeddedNavigator
        '
        Me.gridHistory.EmbeddedNavigator.Name = ""
        Me.gridHistory.Location = New System.Drawing.Point(13, 24)
        Me.gridHistory.MainView = Me.GridView1
        Me.gridHistory.Name = "gridHistory"
        Me.gridHistory.Size = New System.Drawing.Size(584, 320)
        Me.gridHistory.Styles.AddReplace("FocusedCell", New DevExpress.Utils.ViewStyleEx("FocusedCell", "Grid", "FocusedRow", CType(153, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Highlight, System.Drawing.SystemColors.HighlightText, System.Drawing.SystemColors.InactiveCaption, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridHistory.Styles.AddReplace("ColumnFilterButtonActive", New DevExpress.Utils.ViewStyleEx("ColumnFilterButtonActive", "Grid", System.Drawing.SystemColors.Control, System.Drawing.Color.Blue, System.Drawing.SystemColors.ControlLightLight, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridHistory.TabIndex = 485
        Me.gridHistory.Text = "GridControl1"
        '
        'btnLogActivity
        '
        Me.btnLogActivity.Location = New System.Drawing.Point(497, 348)
        Me.btnLogActivity.Name = "btnLogActivity"
        Me.btnLogActivity.Size = New System.Drawing.Size(100, 22)
        Me.btnLogActivity.StyleController = Me.StyleController1
        Me.btnLogActivity.TabIndex = 486
        Me.btnLogActivity.Text = "Log Activity..."
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcDate, Me.gcTime, Me.gcLocation, Me.gcCreatedOn, Me.gcCreatedBy, Me.gcNote})
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsDetail.EnableMasterViewMode = False
        Me.GridView1.OptionsView.AutoCalcPreviewLineCount = True
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.RowAutoHeight = True
        Me.GridView1.OptionsView.ShowDetailButtons = False
        Me.GridView1.OptionsView.ShowFilterPanel = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowHorzLines = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.OptionsView.ShowPreview = True
        Me.GridView1.OptionsView.ShowVertLines = False
        Me.GridView1.PreviewFieldName = "Note"
        '
        'gcDate
        '
        Me.gcDate.Caption = "Date"
        Me.gcDate.DisplayFormat.FormatString = "d"
        Me.gcDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.gcDate.FieldName = "Date"
        Me.gcDate.Name = "gcDate"
        Me.gcDate.VisibleIndex = 0
        '
        'gcTime
        '
        Me.gcTime.Caption = "Time"
        Me.gcTime.DisplayFormat.FormatString = "t"
        Me.gcTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.gcTime.FieldName = "Time"
        Me.gcTime.Name = "gcTime"
        Me.gcTime.VisibleIndex = 1
        '
        'gcLocation
        '
        Me.gcLocation.Caption = "Location"
        Me.gcLocation.FieldName = "LocationString"
        Me.gcLocation.Name = "gcLocation"
        Me.gcLocation.VisibleIndex = 2
        Me.gcLocation.Width = 150
        '
        'gcCreatedOn
        '
        Me.gcCreatedOn.Caption = "Created On"
        Me.gcCreatedOn.FieldName = "Created"
        Me.gcCreatedOn.Name = "gcCreatedOn"
        Me.gcCreatedOn.VisibleIndex = 3
        Me.gcCreatedOn.Width = 100
        '
        'gcCreatedBy
        '
        Me.gcCreatedBy.Caption = "Created By"
        Me.gcCreatedBy.FieldName = "TakenBy"
        Me.gcCreatedBy.Name = "gcCreatedBy"
        Me.gcCreatedBy.VisibleIndex = 4
        Me.gcCreatedBy.Width = 150
        '
        'gcNote
        '
        Me.gcNote.Caption = "Note"
        Me.gcNote.FieldName = "Note"
        Me.gcNote.Name = "gcNote"
        Me.gcNote.Width = 150
        '
        'PopupMenuAddress
        '
        Me.PopupMenuAddress.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnAddressHome), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnAddressOffice), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnAddressOther)})
        Me.PopupMenuAddress.Manager = Me.BarManager1
        Me.PopupMenuAddress.Name = "PopupMenuAddress"
        '
        'tbBtnAddressHome
        '
        Me.tbBtnAddressHome.Caption = "&Home"
        Me.tbBtnAddressHome.CategoryGuid = New System.Guid("42dc1273-410d-4559-bff0-1a3001eaa248")
        Me.tbBtnAddressHome.Id = 0
        Me.tbBtnAddressHome.Name = "tbBtnAddressHome"
        '
        'tbBtnAddressOffice
        '
        Me.tbBtnAddressOffice.Caption = "&Office"
        Me.tbBtnAddressOffice.CategoryGuid = New System.Guid("42dc1273-410d-4559-bff0-1a3001eaa248")
        Me.tbBtnAddressOffice.Id = 1
        Me.tbBtnAddressOffice.Name = "tbBtnAddressOffice"
        '
        'tbBtnAddressOther
        '
        Me.tbBtnAddressOther.Caption = "O&ther"
        Me.tbBtnAddressOther.CategoryGuid = New System.Guid("42dc1273-410d-4559-bff0-1a3001eaa248")
        Me.tbBtnAddressOther.Id = 2
        Me.tbBtnAddressOther.Name = "tbBtnAddressOther"
        '
        'BarManager1
        '
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Address", New System.Guid("42dc1273-410d-4559-bff0-1a3001eaa248")), New DevExpress.XtraBars.BarManagerCategory("Telephone", New System.Guid("cbc95763-74ab-44a8-9436-63a2eeaf0973")), New DevExpress.XtraBars.BarManagerCategory("Email", New System.Guid("ac1ea3f3-1c49-4c8b-8e7b-a1ad24aec7b4")), New DevExpress.XtraBars.BarManagerCategory("Photo", New System.Guid("828b95c2-222f-4159-8b3c-2610f3205ba1"))})
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tbBtnAddressHome, Me.tbBtnAddressOffice, Me.tbBtnAddressOther, Me.tbBtnEmailEmail1, Me.tbBtnEmailEmail2, Me.tbBtnEmailEmail3, Me.tbBtnTelephoneHome, Me.tbBtnTelephoneOffice, Me.tbBtnTelephoneMobile, Me.tbBtnTelephoneFax, Me.tbBtnTelephonePager, Me.tbBtnTelephoneOther, Me.tbBtnChangePicture, Me.tbBtnRemovePicture})
        Me.BarManager1.MaxItemId = 14
        '
        'popupMenuPhoto
        '
        Me.popupMenuPhoto.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnChangePicture), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnRemovePicture)})
        Me.popupMenuPhoto.Manager = Me.BarManager1
        Me.popupMenuPhoto.Name = "popupMenuPhoto"
        '
        'tbBtnChangePicture
        '
        Me.tbBtnChangePicture.Caption = "&Change Picture"
        Me.tbBtnChangePicture.CategoryGuid = New System.Guid("828b95c2-222f-4159-8b3c-2610f3205ba1")
        Me.tbBtnChangePicture.Id = 12
        Me.tbBtnChangePicture.Name = "tbBtnChangePicture"
        '
        'tbBtnRemovePicture
        '
        Me.tbBtnRemovePicture.Caption = "&Remove Picture"
        Me.tbBtnRemovePicture.CategoryGuid = New System.Guid("828b95c2-222f-4159-8b3c-2610f3205ba1")
        Me.tbBtnRemovePicture.Enabled = False
        Me.tbBtnRemovePicture.Id = 13
        Me.tbBtnRemovePicture.Name = "tbBtnRemovePicture"
        '
        'tbBtnEmailEmail1
        '
        Me.tbBtnEmailEmail1.Caption = "&E-mail"
        Me.tbBtnEmailEmail1.CategoryGuid = New System.Guid("ac1ea3f3-1c49-4c8b-8e7b-a1ad24aec7b4")
        Me.tbBtnEmailEmail1.Id = 3
        Me.tbBtnEmailEmail1.Name = "tbBtnEmailEmail1"
        '
        'tbBtnEmailEmail2
        '
        Me.tbBtnEmailEmail2.Caption = "E-mail &2"
        Me.tbBtnEmailEmail2.CategoryGuid = New System.Guid("ac1ea3f3-1c49-4c8b-8e7b-a1ad24aec7b4")
        Me.tbBtnEmailEmail2.Id = 4
        Me.tbBtnEmailEmail2.Name = "tbBtnEmailEmail2"
        '
        'tbBtnEmailEmail3
        '
        Me.tbBtnEmailEmail3.Caption = "E-mail &3"
        Me.tbBtnEmailEmail3.CategoryGuid = New System.Guid("ac1ea3f3-1c49-4c8b-8e7b-a1ad24aec7b4")
        Me.tbBtnEmailEmail3.Id = 5
        Me.tbBtnEmailEmail3.Name = "tbBtnEmailEmail3"
        '
        'tbBtnTelephoneHome
        '
        Me.tbBtnTelephoneHome.Caption = "&Home"
        Me.tbBtnTelephoneHome.CategoryGuid = New System.Guid("cbc95763-74ab-44a8-9436-63a2eeaf0973")
        Me.tbBtnTelephoneHome.Id = 6
        Me.tbBtnTelephoneHome.Name = "tbBtnTelephoneHome"
        '
        'tbBtnTelephoneOffice
        '
        Me.tbBtnTelephoneOffice.Caption = "&Office"
        Me.tbBtnTelephoneOffice.CategoryGuid = New System.Guid("cbc95763-74ab-44a8-9436-63a2eeaf0973")
        Me.tbBtnTelephoneOffice.Id = 7
        Me.tbBtnTelephoneOffice.Name = "tbBtnTelephoneOffice"
        '
        'tbBtnTelephoneMobile
        '
        Me.tbBtnTelephoneMobile.Caption = "&Mobile"
        Me.tbBtnTelephoneMobile.CategoryGuid = New System.Guid("cbc95763-74ab-44a8-9436-63a2eeaf0973")
        Me.tbBtnTelephoneMobile.Id = 8
        Me.tbBtnTelephoneMobile.Name = "tbBtnTelephoneMobile"
        '
        'tbBtnTelephoneFax
        '
        Me.tbBtnTelephoneFax.Caption = "&Fax"
        Me.tbBtnTelephoneFax.CategoryGuid = New System.Guid("cbc95763-74ab-44a8-9436-63a2eeaf0973")
        Me.tbBtnTelephoneFax.Id = 9
        Me.tbBtnTelephoneFax.Name = "tbBtnTelephoneFax"
        '
        'tbBtnTelephonePager
        '
        Me.tbBtnTelephonePager.Caption = "&Pager"
        Me.tbBtnTelephonePager.CategoryGuid = New System.Guid("cbc95763-74ab-44a8-9436-63a2eeaf0973")
        Me.tbBtnTelephonePager.Id = 10
        Me.tbBtnTelephonePager.Name = "tbBtnTelephonePager"
        '
        'tbBtnTelephoneOther
        '
        Me.tbBtnTelephoneOther.Caption = "O&ther"
        Me.tbBtnTelephoneOther.CategoryGuid = New System.Guid("cbc95763-74ab-44a8-9436-63a2eeaf0973")
        Me.tbBtnTelephoneOther.Id = 11
        Me.tbBtnTelephoneOther.Name = "tbBtnTelephoneOther"
        '
        'PopupMenuTelephone
        '
        Me.PopupMenuTelephone.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnTelephoneHome), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnTelephoneOffice), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnTelephoneMobile), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnTelephonePager), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnTelephoneFax), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnTelephoneOther)})
        Me.PopupMenuTelephone.Manager = Me.BarManager1
        Me.PopupMenuTelephone.Name = "PopupMenuTelephone"
        '
        'PopupMenuEmail
        '
        Me.PopupMenuEmail.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnEmailEmail1), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnEmailEmail2), New DevExpress.XtraBars.LinkPersistInfo(Me.tbBtnEmailEmail3)})
        Me.PopupMenuEmail.Manager = Me.BarManager1
        Me.PopupMenuEmail.Name = "PopupMenuEmail"
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Location = New System.Drawing.Point(3, 58)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(618, 400)
        Me.UltraTabControl1.TabIndex = 0
        Tab2.TabPage = Me.UltraTabPageControl1
        Tab2.Text = "General"
        Tab3.TabPage = Me.UltraTabPageControl2
        Tab3.Text = "Details"
        Tab4.TabPage = Me.UltraTabPageControl3
        Tab4.Text = "Preferences"
        Tab5.TabPage = Me.UltraTabPageControl4
        Tab5.Text = "Activity History"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab2, Tab3, Tab4, Tab5})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(614, 374)
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ImageListSmall = Me.ImageList2
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        UltraToolbar1.Text = "UltraToolbar1"
        UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1})
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar2.Text = "UltraToolbar2"
        UltraToolbar2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {SaveToolbutton})
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        Me.UltraToolbarsManager1.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.Image = 1
        SaveTool.SharedProps.AppearancesSmall.Appearance = Appearance11
        SaveTool.SharedProps.Caption = "&Save and Close"
        SaveTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ExitTool.SharedProps.Caption = "E&xit"
        FileTool.SharedProps.Caption = "&File"
        ExitButtonTool.InstanceProps.IsFirstInGroup = True
        FileTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {SaveButtonTool, ExitButtonTool})
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {SaveTool, ExitTool, FileTool})
        '
        '_Profile_Toolbars_Dock_Area_Left
        '
        Me._Profile_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._Profile_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._Profile_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Profile_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 54)
        Me._Profile_Toolbars_Dock_Area_Left.Name = "_Profile_Toolbars_Dock_Area_Left"
        Me._Profile_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 410)
        Me._Profile_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_Profile_Toolbars_Dock_Area_Right
        '
        Me._Profile_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._Profile_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._Profile_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Profile_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(626, 54)
        Me._Profile_Toolbars_Dock_Area_Right.Name = "_Profile_Toolbars_Dock_Area_Right"
        Me._Profile_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 410)
        Me._Profile_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_Profile_Toolbars_Dock_Area_Top
        '
        Me._Profile_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._Profile_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._Profile_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Profile_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._Profile_Toolbars_Dock_Area_Top.Name = "_Profile_Toolbars_Dock_Area_Top"
        Me._Profile_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(626, 54)
        Me._Profile_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_Profile_Toolbars_Dock_Area_Bottom
        '
        Me._Profile_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._Profile_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._Profile_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Profile_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 464)
        Me._Profile_Toolbars_Dock_Area_Bottom.Name = "_Profile_Toolbars_Dock_Area_Bottom"
        Me._Profile_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(626, 0)
        Me._Profile_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'Profile
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(626, 464)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me._Profile_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._Profile_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._Profile_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._Profile_Toolbars_Dock_Area_Bottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Profile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Untitled - Guest Profile"
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.chkDefaultTelephone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJobTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateMemberSince.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMemberStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemberNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCcExpiry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCcCardholder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelephone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFullName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCcNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNameDisplayAs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCcType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.txtSpouseName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChildren.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.txtPrefInterests.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefNewspaper.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefCustom3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefCustom2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefCustom1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefCustom4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefMeal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefBeverage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefAllergies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefSeating.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefService.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.gridHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupMenuPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuTelephone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
