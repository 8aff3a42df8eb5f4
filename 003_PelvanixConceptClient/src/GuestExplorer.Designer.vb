Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraPrinting

Partial Public Class GuestExplorer
    Inherits Pelvanix.Concept.Client.ApplicationFramework.BaseModule

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label3 As System.Windows.Forms.Label

    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rdioNormalSearch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rdioDateSearch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents panelRegularSearch As System.Windows.Forms.Panel
    Friend WithEvents dateSearchFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dateSearchTo As DevExpress.XtraEditors.DateEdit
    Friend WithEvents panelDateRangeSearch As System.Windows.Forms.Panel
    Friend WithEvents rdioDateRangeSearch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents panelDateSearch As System.Windows.Forms.Panel
    Friend WithEvents dateSearch As DevExpress.XtraEditors.DateEdit
    Friend WithEvents chkSearchDateIgnoreYear As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDateRangeIgnoreYear As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents cmbSearchInNormal As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbSearchInDates As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CheckEdit4 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents DateEdit1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents CheckEdit5 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents DateEdit2 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DateEdit3 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dockSearch As DevExpress.XtraBars.BarDockWindow
    Friend WithEvents txtSearch As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblSearchResults As System.Windows.Forms.Label
    Friend WithEvents gridGuests As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcMemberNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPhoto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcNote As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents gcMemberStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcMemberSince As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcAmountSpent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPointsBalance As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPointsTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcTelephone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcAddressStreet As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cmbSearchField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents RadioGroupSearchType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents PrintableComponentLink1 As DevExpress.XtraPrinting.PrintableComponentLink
    Friend WithEvents PrintingSystem1 As DevExpress.XtraPrinting.PrintingSystem
    Friend WithEvents StyleController1 As DevExpress.XtraEditors.StyleController
    Friend WithEvents gcId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcAddressCity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcAddressState As DevExpress.XtraGrid.Columns.GridColumn
#End Region

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.rdioDateRangeSearch = New DevExpress.XtraEditors.CheckEdit
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.rdioDateSearch = New DevExpress.XtraEditors.CheckEdit
        Me.rdioNormalSearch = New DevExpress.XtraEditors.CheckEdit
        Me.Label35 = New System.Windows.Forms.Label
        Me.panelRegularSearch = New System.Windows.Forms.Panel
        Me.panelDateSearch = New System.Windows.Forms.Panel
        Me.chkSearchDateIgnoreYear = New DevExpress.XtraEditors.CheckEdit
        Me.dateSearch = New DevExpress.XtraEditors.DateEdit
        Me.panelDateRangeSearch = New System.Windows.Forms.Panel
        Me.chkDateRangeIgnoreYear = New DevExpress.XtraEditors.CheckEdit
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.dateSearchFrom = New DevExpress.XtraEditors.DateEdit
        Me.dateSearchTo = New DevExpress.XtraEditors.DateEdit
        Me.cmbSearchInNormal = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbSearchInDates = New DevExpress.XtraEditors.ComboBoxEdit
        Me.BarManager1 = New DevExpress.XtraBars.BarManager
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl
        Me.dockSearch = New DevExpress.XtraBars.BarDockWindow
        Me.cmbSearchField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.StyleController1 = New DevExpress.XtraEditors.StyleController
        Me.lblSearchResults = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.RadioGroupSearchType = New DevExpress.XtraEditors.RadioGroup
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtSearch = New DevExpress.XtraEditors.TextEdit
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.CheckEdit4 = New DevExpress.XtraEditors.CheckEdit
        Me.DateEdit1 = New DevExpress.XtraEditors.DateEdit
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CheckEdit5 = New DevExpress.XtraEditors.CheckEdit
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.DateEdit2 = New DevExpress.XtraEditors.DateEdit
        Me.DateEdit3 = New DevExpress.XtraEditors.DateEdit
        Me.gridGuests = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gcName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcFirstName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcLastName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcMemberNumber = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcMemberStatus = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcMemberSince = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcAmountSpent = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcPointsBalance = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcPointsTotal = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcTelephone = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcAddressStreet = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcAddressCity = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcAddressState = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcPhoto = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
        Me.gcNote = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcId = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
        Me.PrintingSystem1 = New DevExpress.XtraPrinting.PrintingSystem(Me.components)
        Me.PrintableComponentLink1 = New DevExpress.XtraPrinting.PrintableComponentLink(Me.components)
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdioDateRangeSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdioDateSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdioNormalSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelDateSearch.SuspendLayout()
        CType(Me.chkSearchDateIgnoreYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelDateRangeSearch.SuspendLayout()
        CType(Me.chkDateRangeIgnoreYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateSearchFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateSearchTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSearchInNormal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSearchInDates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dockSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dockSearch.SuspendLayout()
        CType(Me.cmbSearchField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroupSearchType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.CheckEdit4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.CheckEdit5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridGuests, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.Info
        Me.Label3.Location = New System.Drawing.Point(-2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 22)
        Me.Label3.TabIndex = 485
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rdioDateRangeSearch
        '
        Me.rdioDateRangeSearch.EditValue = False
        Me.rdioDateRangeSearch.Location = New System.Drawing.Point(24, 76)
        Me.rdioDateRangeSearch.Name = "rdioDateRangeSearch"
        Me.rdioDateRangeSearch.Properties.RadioGroupIndex = 0
        Me.rdioDateRangeSearch.Size = New System.Drawing.Size(154, 19)
        Me.rdioDateRangeSearch.TabIndex = 523
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label7.Location = New System.Drawing.Point(10, 242)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(161, 16)
        Me.Label7.TabIndex = 519
        Me.Label7.Text = "What are you searching for?"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label6.Location = New System.Drawing.Point(10, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(161, 16)
        Me.Label6.TabIndex = 518
        Me.Label6.Text = "Perform search on what field?"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label36.Location = New System.Drawing.Point(10, 23)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(166, 1)
        Me.Label36.TabIndex = 509
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label1.Location = New System.Drawing.Point(10, 220)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 16)
        Me.Label1.TabIndex = 516
        Me.Label1.Text = "Search For"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label4.Location = New System.Drawing.Point(10, 236)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 1)
        Me.Label4.TabIndex = 517
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label2.Location = New System.Drawing.Point(10, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 16)
        Me.Label2.TabIndex = 514
        Me.Label2.Text = "Search In"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label5.Location = New System.Drawing.Point(10, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(166, 1)
        Me.Label5.TabIndex = 515
        '
        'rdioDateSearch
        '
        Me.rdioDateSearch.EditValue = False
        Me.rdioDateSearch.Location = New System.Drawing.Point(24, 55)
        Me.rdioDateSearch.Name = "rdioDateSearch"
        Me.rdioDateSearch.Properties.RadioGroupIndex = 0
        Me.rdioDateSearch.Size = New System.Drawing.Size(154, 19)
        Me.rdioDateSearch.TabIndex = 513
        '
        'rdioNormalSearch
        '
        Me.rdioNormalSearch.EditValue = True
        Me.rdioNormalSearch.Location = New System.Drawing.Point(24, 34)
        Me.rdioNormalSearch.Name = "rdioNormalSearch"
        Me.rdioNormalSearch.Properties.RadioGroupIndex = 0
        Me.rdioNormalSearch.Size = New System.Drawing.Size(154, 19)
        Me.rdioNormalSearch.TabIndex = 512
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label35.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label35.Location = New System.Drawing.Point(10, 8)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(74, 16)
        Me.Label35.TabIndex = 508
        Me.Label35.Text = "Search Type"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelRegularSearch
        '
        Me.panelRegularSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelRegularSearch.Location = New System.Drawing.Point(0, 264)
        Me.panelRegularSearch.Name = "panelRegularSearch"
        Me.panelRegularSearch.Size = New System.Drawing.Size(191, 111)
        Me.panelRegularSearch.TabIndex = 520
        '
        'panelDateSearch
        '
        Me.panelDateSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelDateSearch.Controls.Add(Me.chkSearchDateIgnoreYear)
        Me.panelDateSearch.Controls.Add(Me.dateSearch)
        Me.panelDateSearch.Location = New System.Drawing.Point(0, 264)
        Me.panelDateSearch.Name = "panelDateSearch"
        Me.panelDateSearch.Size = New System.Drawing.Size(191, 111)
        Me.panelDateSearch.TabIndex = 524
        '
        'chkSearchDateIgnoreYear
        '
        Me.chkSearchDateIgnoreYear.EditValue = False
        Me.chkSearchDateIgnoreYear.Location = New System.Drawing.Point(64, 40)
        Me.chkSearchDateIgnoreYear.Name = "chkSearchDateIgnoreYear"
        Me.chkSearchDateIgnoreYear.Size = New System.Drawing.Size(112, 19)
        Me.chkSearchDateIgnoreYear.TabIndex = 510
        '
        'dateSearch
        '
        Me.dateSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dateSearch.EditValue = New Date(2003, 3, 27, 0, 0, 0, 0)
        Me.dateSearch.Location = New System.Drawing.Point(24, 8)
        Me.dateSearch.Name = "dateSearch"
        Me.dateSearch.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateSearch.Size = New System.Drawing.Size(154, 19)
        Me.dateSearch.TabIndex = 509
        '
        'panelDateRangeSearch
        '
        Me.panelDateRangeSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelDateRangeSearch.Controls.Add(Me.chkDateRangeIgnoreYear)
        Me.panelDateRangeSearch.Controls.Add(Me.Label9)
        Me.panelDateRangeSearch.Controls.Add(Me.Label8)
        Me.panelDateRangeSearch.Controls.Add(Me.dateSearchFrom)
        Me.panelDateRangeSearch.Controls.Add(Me.dateSearchTo)
        Me.panelDateRangeSearch.Location = New System.Drawing.Point(0, 264)
        Me.panelDateRangeSearch.Name = "panelDateRangeSearch"
        Me.panelDateRangeSearch.Size = New System.Drawing.Size(191, 111)
        Me.panelDateRangeSearch.TabIndex = 521
        '
        'chkDateRangeIgnoreYear
        '
        Me.chkDateRangeIgnoreYear.EditValue = False
        Me.chkDateRangeIgnoreYear.Location = New System.Drawing.Point(80, 92)
        Me.chkDateRangeIgnoreYear.Name = "chkDateRangeIgnoreYear"
        Me.chkDateRangeIgnoreYear.Size = New System.Drawing.Size(104, 19)
        Me.chkDateRangeIgnoreYear.TabIndex = 522
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label9.Location = New System.Drawing.Point(24, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 16)
        Me.Label9.TabIndex = 521
        Me.Label9.Text = "To:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label8.Location = New System.Drawing.Point(24, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 520
        Me.Label8.Text = "From:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dateSearchFrom
        '
        Me.dateSearchFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dateSearchFrom.EditValue = New Date(2003, 3, 27, 0, 0, 0, 0)
        Me.dateSearchFrom.Location = New System.Drawing.Point(24, 18)
        Me.dateSearchFrom.Name = "dateSearchFrom"
        Me.dateSearchFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateSearchFrom.Size = New System.Drawing.Size(154, 19)
        Me.dateSearchFrom.TabIndex = 509
        '
        'dateSearchTo
        '
        Me.dateSearchTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dateSearchTo.EditValue = New Date(2003, 3, 27, 0, 0, 0, 0)
        Me.dateSearchTo.Location = New System.Drawing.Point(24, 62)
        Me.dateSearchTo.Name = "dateSearchTo"
        Me.dateSearchTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateSearchTo.Size = New System.Drawing.Size(154, 19)
        Me.dateSearchTo.TabIndex = 510
        '
        'cmbSearchInNormal
        '
        Me.cmbSearchInNormal.AllowDrop = True
        Me.cmbSearchInNormal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSearchInNormal.Location = New System.Drawing.Point(24, 164)
        Me.cmbSearchInNormal.Name = "cmbSearchInNormal"
        Me.cmbSearchInNormal.Size = New System.Drawing.Size(154, 19)
        Me.cmbSearchInNormal.TabIndex = 505
        '
        'cmbSearchInDates
        '
        Me.cmbSearchInDates.AllowDrop = True
        Me.cmbSearchInDates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSearchInDates.Location = New System.Drawing.Point(24, 164)
        Me.cmbSearchInDates.Name = "cmbSearchInDates"
        Me.cmbSearchInDates.Size = New System.Drawing.Size(154, 19)
        Me.cmbSearchInDates.TabIndex = 522
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        Me.BarManager1.MaxItemId = 0
        '
        'dockSearch
        '
        Me.dockSearch.BackColor = System.Drawing.SystemColors.Control
        Me.dockSearch.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Right
        Me.dockSearch.Controls.Add(Me.cmbSearchField)
        Me.dockSearch.Controls.Add(Me.lblSearchResults)
        Me.dockSearch.Controls.Add(Me.Label10)
        Me.dockSearch.Controls.Add(Me.Label11)
        Me.dockSearch.Controls.Add(Me.Label12)
        Me.dockSearch.Controls.Add(Me.Label13)
        Me.dockSearch.Controls.Add(Me.Label14)
        Me.dockSearch.Controls.Add(Me.Label15)
        Me.dockSearch.Controls.Add(Me.Label16)
        Me.dockSearch.Controls.Add(Me.Label17)
        Me.dockSearch.Controls.Add(Me.RadioGroupSearchType)
        Me.dockSearch.Controls.Add(Me.Panel1)
        Me.dockSearch.Controls.Add(Me.Panel2)
        Me.dockSearch.Controls.Add(Me.Panel3)
        Me.dockSearch.DockCaption = "Guest Lookup"
        Me.dockSearch.DockCol = 0
        Me.dockSearch.DockedBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.dockSearch.DockRow = 0
        Me.dockSearch.DockStyle = DevExpress.XtraBars.BarDockStyle.Right
        Me.dockSearch.DockWindowVisible = False
        Me.dockSearch.FloatLocation = New System.Drawing.Point(0, 0)
        Me.dockSearch.Location = New System.Drawing.Point(6, 20)
        Me.dockSearch.Manager = Me.BarManager1
        Me.dockSearch.Name = "dockSearch"
        Me.dockSearch.ShowCloseButton = False
        Me.dockSearch.Size = New System.Drawing.Size(191, 442)
        Me.dockSearch.TabIndex = 0
        '
        'cmbSearchField
        '
        Me.cmbSearchField.EditValue = "Display Name"
        Me.cmbSearchField.Location = New System.Drawing.Point(10, 163)
        Me.cmbSearchField.Name = "cmbSearchField"
        Me.cmbSearchField.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSearchField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbSearchField.Size = New System.Drawing.Size(166, 19)
        Me.cmbSearchField.StyleController = Me.StyleController1
        Me.cmbSearchField.TabIndex = 544
        '
        'StyleController1
        '
        Me.StyleController1.LookAndFeel.UseDefaultLookAndFeel = False
        '
        'lblSearchResults
        '
        Me.lblSearchResults.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.lblSearchResults.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSearchResults.Location = New System.Drawing.Point(10, 373)
        Me.lblSearchResults.Name = "lblSearchResults"
        Me.lblSearchResults.Size = New System.Drawing.Size(161, 38)
        Me.lblSearchResults.TabIndex = 543
        Me.lblSearchResults.Text = "500 Results found"
        Me.lblSearchResults.Visible = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label10.Location = New System.Drawing.Point(10, 233)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(161, 16)
        Me.Label10.TabIndex = 535
        Me.Label10.Text = "What are you searching for?"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label11.Location = New System.Drawing.Point(10, 144)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 16)
        Me.Label11.TabIndex = 534
        Me.Label11.Text = "Perform search on what field?"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label12.Location = New System.Drawing.Point(10, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(166, 1)
        Me.Label12.TabIndex = 527
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label13.Location = New System.Drawing.Point(10, 211)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 16)
        Me.Label13.TabIndex = 532
        Me.Label13.Text = "Search for"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label14.Location = New System.Drawing.Point(10, 227)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(166, 1)
        Me.Label14.TabIndex = 533
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label15.Location = New System.Drawing.Point(10, 123)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 16)
        Me.Label15.TabIndex = 530
        Me.Label15.Text = "Search in"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label16.Location = New System.Drawing.Point(10, 139)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(166, 1)
        Me.Label16.TabIndex = 531
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Location = New System.Drawing.Point(10, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 16)
        Me.Label17.TabIndex = 526
        Me.Label17.Text = "Search type"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RadioGroupSearchType
        '
        Me.RadioGroupSearchType.Location = New System.Drawing.Point(10, 31)
        Me.RadioGroupSearchType.Name = "RadioGroupSearchType"
        Me.RadioGroupSearchType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RadioGroupSearchType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Normal"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Date"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Date Range")})
        Me.RadioGroupSearchType.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType((((((((((DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor) _
                    Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis) _
                    Or DevExpress.Utils.StyleOptions.UseDrawFocusRect) _
                    Or DevExpress.Utils.StyleOptions.UseFont) _
                    Or DevExpress.Utils.StyleOptions.UseForeColor) _
                    Or DevExpress.Utils.StyleOptions.UseHorzAlignment) _
                    Or DevExpress.Utils.StyleOptions.UseImage) _
                    Or DevExpress.Utils.StyleOptions.UseWordWrap) _
                    Or DevExpress.Utils.StyleOptions.UseVertAlignment), DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.Transparent, System.Drawing.SystemColors.WindowText)
        Me.RadioGroupSearchType.Size = New System.Drawing.Size(166, 73)
        Me.RadioGroupSearchType.TabIndex = 545
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.txtSearch)
        Me.Panel1.Location = New System.Drawing.Point(0, 255)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(191, 111)
        Me.Panel1.TabIndex = 536
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Location = New System.Drawing.Point(10, 8)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(166, 19)
        Me.txtSearch.StyleController = Me.StyleController1
        Me.txtSearch.TabIndex = 508
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.CheckEdit4)
        Me.Panel2.Controls.Add(Me.DateEdit1)
        Me.Panel2.Location = New System.Drawing.Point(0, 255)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(191, 111)
        Me.Panel2.TabIndex = 540
        '
        'CheckEdit4
        '
        Me.CheckEdit4.EditValue = False
        Me.CheckEdit4.Location = New System.Drawing.Point(83, 33)
        Me.CheckEdit4.Name = "CheckEdit4"
        Me.CheckEdit4.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer)), System.Drawing.SystemColors.ControlText)
        Me.CheckEdit4.Size = New System.Drawing.Size(104, 19)
        Me.CheckEdit4.TabIndex = 510
        '
        'DateEdit1
        '
        Me.DateEdit1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateEdit1.EditValue = New Date(2003, 3, 27, 0, 0, 0, 0)
        Me.DateEdit1.Location = New System.Drawing.Point(10, 8)
        Me.DateEdit1.Name = "DateEdit1"
        Me.DateEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Size = New System.Drawing.Size(166, 19)
        Me.DateEdit1.StyleController = Me.StyleController1
        Me.DateEdit1.TabIndex = 509
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.CheckEdit5)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.DateEdit2)
        Me.Panel3.Controls.Add(Me.DateEdit3)
        Me.Panel3.Location = New System.Drawing.Point(0, 255)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(191, 111)
        Me.Panel3.TabIndex = 537
        '
        'CheckEdit5
        '
        Me.CheckEdit5.EditValue = False
        Me.CheckEdit5.Location = New System.Drawing.Point(96, 90)
        Me.CheckEdit5.Name = "CheckEdit5"
        Me.CheckEdit5.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer)), System.Drawing.SystemColors.ControlText)
        Me.CheckEdit5.Size = New System.Drawing.Size(88, 19)
        Me.CheckEdit5.TabIndex = 522
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label18.Location = New System.Drawing.Point(24, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 16)
        Me.Label18.TabIndex = 521
        Me.Label18.Text = "To:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label19.Location = New System.Drawing.Point(24, 1)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 16)
        Me.Label19.TabIndex = 520
        Me.Label19.Text = "From:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateEdit2
        '
        Me.DateEdit2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateEdit2.EditValue = New Date(2003, 3, 27, 0, 0, 0, 0)
        Me.DateEdit2.Location = New System.Drawing.Point(10, 18)
        Me.DateEdit2.Name = "DateEdit2"
        Me.DateEdit2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit2.Size = New System.Drawing.Size(166, 19)
        Me.DateEdit2.StyleController = Me.StyleController1
        Me.DateEdit2.TabIndex = 509
        '
        'DateEdit3
        '
        Me.DateEdit3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateEdit3.EditValue = New Date(2003, 3, 27, 0, 0, 0, 0)
        Me.DateEdit3.Location = New System.Drawing.Point(10, 62)
        Me.DateEdit3.Name = "DateEdit3"
        Me.DateEdit3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit3.Size = New System.Drawing.Size(166, 19)
        Me.DateEdit3.StyleController = Me.StyleController1
        Me.DateEdit3.TabIndex = 510
        '
        'gridGuests
        '
        Me.gridGuests.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridGuests.EmbeddedNavigator.Name = ""
        Me.gridGuests.Location = New System.Drawing.Point(0, 0)
        Me.gridGuests.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.gridGuests.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gridGuests.LookAndFeel.UseWindowsXPTheme = False
        Me.gridGuests.MainView = Me.GridView1
        Me.gridGuests.Name = "gridGuests"
        Me.gridGuests.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemPictureEdit1, Me.RepositoryItemImageEdit1})
        Me.gridGuests.Size = New System.Drawing.Size(656, 432)
        Me.gridGuests.Styles.AddReplace("EvenRow", New DevExpress.Utils.ViewStyleEx("EvenRow", "Grid", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor, System.Drawing.SystemColors.Info, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Info, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal))
        Me.gridGuests.Styles.AddReplace("FocusedCell", New DevExpress.Utils.ViewStyleEx("FocusedCell", "Grid", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), CType(0, DevExpress.Utils.StyleOptions), System.Drawing.SystemColors.Highlight, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.InactiveCaption, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridGuests.Styles.AddReplace("ColumnFilterButtonActive", New DevExpress.Utils.ViewStyleEx("ColumnFilterButtonActive", "Grid", System.Drawing.SystemColors.Control, System.Drawing.Color.Blue, System.Drawing.SystemColors.ControlLightLight, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridGuests.TabIndex = 4
        Me.gridGuests.Text = "GridControl1"
        '
        'GridView1
        '
        Me.GridView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcId, Me.gcName, Me.gcFirstName, Me.gcLastName, Me.gcMemberNumber, Me.gcMemberStatus, Me.gcMemberSince, Me.gcAmountSpent, Me.gcPointsBalance, Me.gcPointsTotal, Me.gcTelephone, Me.gcAddressStreet, Me.gcAddressCity, Me.gcAddressState, Me.gcPhoto, Me.gcNote})
        Me.GridView1.FixedLineWidth = 1
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView1.OptionsBehavior.AllowOnlyOneMasterRowExpanded = True
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.UseNewCustomFilterDialog = True
        Me.GridView1.OptionsCustomization.AllowRowSizing = True
        Me.GridView1.OptionsDetail.AllowZoomDetail = False
        Me.GridView1.OptionsDetail.EnableMasterViewMode = False
        Me.GridView1.OptionsPrint.PrintFilterInfo = True
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowDetailButtons = False
        Me.GridView1.OptionsView.ShowGroupedColumns = True
        Me.GridView1.OptionsView.ShowHorzLines = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.OptionsView.ShowVertLines = False
        '
        'gcName
        '
        Me.gcName.Caption = "Name"
        Me.gcName.FieldName = "DisplayAs"
        Me.gcName.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        Me.gcName.Name = "gcName"
        Me.gcName.Options = CType(479, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.gcName.SortIndex = 0
        Me.gcName.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Me.gcName.VisibleIndex = 0
        Me.gcName.Width = 150
        '
        'gcFirstName
        '
        Me.gcFirstName.Caption = "First Name"
        Me.gcFirstName.FieldName = "FirstName"
        Me.gcFirstName.Name = "gcFirstName"
        Me.gcFirstName.Width = 200
        '
        'gcLastName
        '
        Me.gcLastName.Caption = "Last Name"
        Me.gcLastName.FieldName = "LastName"
        Me.gcLastName.Name = "gcLastName"
        '
        'gcMemberNumber
        '
        Me.gcMemberNumber.Caption = "Member #"
        Me.gcMemberNumber.FieldName = "MemberNumber"
        Me.gcMemberNumber.Name = "gcMemberNumber"
        Me.gcMemberNumber.VisibleIndex = 1
        Me.gcMemberNumber.Width = 100
        '
        'gcMemberStatus
        '
        Me.gcMemberStatus.Caption = "Member Status"
        Me.gcMemberStatus.FieldName = "MemberStatus"
        Me.gcMemberStatus.Name = "gcMemberStatus"
        Me.gcMemberStatus.VisibleIndex = 2
        Me.gcMemberStatus.Width = 100
        '
        'gcMemberSince
        '
        Me.gcMemberSince.Caption = "Member Since"
        Me.gcMemberSince.DisplayFormat.FormatString = "d"
        Me.gcMemberSince.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.gcMemberSince.FieldName = "MemberSinceW"
        Me.gcMemberSince.Name = "gcMemberSince"
        Me.gcMemberSince.VisibleIndex = 3
        Me.gcMemberSince.Width = 100
        '
        'gcAmountSpent
        '
        Me.gcAmountSpent.Caption = "Amount Spent"
        Me.gcAmountSpent.FieldName = "AmountSpent"
        Me.gcAmountSpent.Name = "gcAmountSpent"
        Me.gcAmountSpent.Width = 100
        '
        'gcPointsBalance
        '
        Me.gcPointsBalance.Caption = "Points Balance"
        Me.gcPointsBalance.FieldName = "PointsBalanceW"
        Me.gcPointsBalance.Name = "gcPointsBalance"
        Me.gcPointsBalance.VisibleIndex = 4
        Me.gcPointsBalance.Width = 100
        '
        'gcPointsTotal
        '
        Me.gcPointsTotal.Caption = "Points Total"
        Me.gcPointsTotal.FieldName = "PointsTotal"
        Me.gcPointsTotal.Name = "gcPointsTotal"
        Me.gcPointsTotal.Width = 100
        '
        'gcTelephone
        '
        Me.gcTelephone.Caption = "Telephone"
        Me.gcTelephone.FieldName = "DefaultTelephoneString"
        Me.gcTelephone.Name = "gcTelephone"
        Me.gcTelephone.VisibleIndex = 5
        Me.gcTelephone.Width = 100
        '
        'gcAddressStreet
        '
        Me.gcAddressStreet.Caption = "Street Address"
        Me.gcAddressStreet.FieldName = "DefaultAddressStreet"
        Me.gcAddressStreet.Name = "gcAddressStreet"
        Me.gcAddressStreet.VisibleIndex = 6
        Me.gcAddressStreet.Width = 150
        '
        'gcAddressCity
        '
        Me.gcAddressCity.Caption = "City"
        Me.gcAddressCity.FieldName = "DefaultAddressCity"
        Me.gcAddressCity.Name = "gcAddressCity"
        Me.gcAddressCity.VisibleIndex = 7
        '
        'gcAddressState
        '
        Me.gcAddressState.Caption = "State"
        Me.gcAddressState.FieldName = "DefaultAddressState"
        Me.gcAddressState.Name = "gcAddressState"
        Me.gcAddressState.VisibleIndex = 8
        '
        'gcPhoto
        '
        Me.gcPhoto.Caption = "Photo"
        Me.gcPhoto.ColumnEdit = Me.RepositoryItemPictureEdit1
        Me.gcPhoto.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.gcPhoto.FieldName = "Image"
        Me.gcPhoto.Name = "gcPhoto"
        Me.gcPhoto.Options = CType(399, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.gcPhoto.Width = 60
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        Me.RepositoryItemPictureEdit1.ShowMenu = False
        Me.RepositoryItemPictureEdit1.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        '
        'gcNote
        '
        Me.gcNote.Caption = "Note"
        Me.gcNote.FieldName = "Note"
        Me.gcNote.Name = "gcNote"
        Me.gcNote.VisibleIndex = 9
        Me.gcNote.Width = 200
        '
        'gcId
        '
        Me.gcId.Caption = "ID"
        Me.gcId.FieldName = "Oid"
        Me.gcId.Name = "gcId"
        Me.gcId.Width = 150
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        '
        'PrintingSystem1
        '
        Me.PrintingSystem1.Links.AddRange(New Object() {Me.PrintableComponentLink1})
        '
        'PrintableComponentLink1
        '
        Me.PrintableComponentLink1.Component = Me.gridGuests
        Me.PrintableComponentLink1.PrintingSystem = Me.PrintingSystem1
        '
        'GuestExplorer
        '
        Me.Controls.Add(Me.gridGuests)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = "GuestExplorer"
        Me.Size = New System.Drawing.Size(656, 432)
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdioDateRangeSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdioDateSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdioNormalSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelDateSearch.ResumeLayout(False)
        CType(Me.chkSearchDateIgnoreYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelDateRangeSearch.ResumeLayout(False)
        CType(Me.chkDateRangeIgnoreYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateSearchFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateSearchTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSearchInNormal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSearchInDates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dockSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dockSearch.ResumeLayout(False)
        CType(Me.cmbSearchField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroupSearchType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.CheckEdit4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.CheckEdit5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridGuests, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
