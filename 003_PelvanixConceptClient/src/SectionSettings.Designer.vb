Partial Class SectionSettings
	Inherits System.Windows.Forms.Form

	Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
	Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
	Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOk As System.Windows.Forms.Button
	Friend WithEvents lnkRemoveHoliday As System.Windows.Forms.LinkLabel
	Friend WithEvents tabHolidaySchedule As System.Windows.Forms.TabPage
	Friend WithEvents lnkAddHoliday As System.Windows.Forms.LinkLabel
	Friend WithEvents tabRegularSchedule As System.Windows.Forms.TabPage
	Friend WithEvents tabSettings As System.Windows.Forms.TabControl
	Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
	Friend WithEvents txtSectionName As DevExpress.XtraEditors.TextEdit
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label33 As System.Windows.Forms.Label
	Friend WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents spinBookingInterval As DevExpress.XtraEditors.SpinEdit
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
	Friend WithEvents btnRemoveTable As System.Windows.Forms.Button
	Friend WithEvents btnAddTable As System.Windows.Forms.Button
	Friend WithEvents btnTableProperties As System.Windows.Forms.Button
	Friend WithEvents lvTables As System.Windows.Forms.ListView
	Friend WithEvents gridRegularSchedule As DevExpress.XtraGrid.GridControl
	Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
	Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents gridHolidaySchedule As DevExpress.XtraGrid.GridControl
	Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
	Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents RepositoryItemTimeEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
	Friend WithEvents RepositoryItemTimeEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
	Friend WithEvents spinTableTurn As DevExpress.XtraEditors.SpinEdit
	Friend WithEvents Label3 As System.Windows.Forms.Label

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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
       Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
       Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
       Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
       Me.btnCancel = New System.Windows.Forms.Button
       Me.btnOk = New System.Windows.Forms.Button
       Me.tabSettings = New System.Windows.Forms.TabControl
       Me.tabGeneral = New System.Windows.Forms.TabPage
       Me.Label3 = New System.Windows.Forms.Label
       Me.spinTableTurn = New DevExpress.XtraEditors.SpinEdit
       Me.btnRemoveTable = New System.Windows.Forms.Button
       Me.btnAddTable = New System.Windows.Forms.Button
       Me.btnTableProperties = New System.Windows.Forms.Button
       Me.lvTables = New System.Windows.Forms.ListView
       Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
       Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
       Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
       Me.Label1 = New System.Windows.Forms.Label
       Me.Label2 = New System.Windows.Forms.Label
       Me.spinBookingInterval = New DevExpress.XtraEditors.SpinEdit
       Me.Label8 = New System.Windows.Forms.Label
       Me.Label33 = New System.Windows.Forms.Label
       Me.Label34 = New System.Windows.Forms.Label
       Me.txtSectionName = New DevExpress.XtraEditors.TextEdit
       Me.Label7 = New System.Windows.Forms.Label
       Me.tabRegularSchedule = New System.Windows.Forms.TabPage
       Me.gridRegularSchedule = New DevExpress.XtraGrid.GridControl()
       Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
       Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
       Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
       Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
       Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
       Me.RepositoryItemTimeEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
       Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
       Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
       Me.tabHolidaySchedule = New System.Windows.Forms.TabPage
       Me.gridHolidaySchedule = New DevExpress.XtraGrid.GridControl
       Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
       Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn
       Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn
       Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn
       Me.RepositoryItemTimeEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
       Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn
       Me.lnkRemoveHoliday = New System.Windows.Forms.LinkLabel
       Me.lnkAddHoliday = New System.Windows.Forms.LinkLabel
       CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.tabSettings.SuspendLayout()
       Me.tabGeneral.SuspendLayout()
       CType(Me.spinTableTurn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.spinBookingInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtSectionName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.tabRegularSchedule.SuspendLayout()
       CType(Me.gridRegularSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.tabHolidaySchedule.SuspendLayout()
       CType(Me.gridHolidaySchedule, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.RepositoryItemTimeEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.SuspendLayout()
       '
       'RepositoryItemDateEdit1
       '
       Me.RepositoryItemDateEdit1.AutoHeight = False
       Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
       Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
       '
       'RepositoryItemCheckEdit1
       '
       Me.RepositoryItemCheckEdit1.AutoHeight = False
       Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
       '
       'RepositoryItemComboBox1
       '
       Me.RepositoryItemComboBox1.AutoHeight = False
       Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
       Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
       '
       'btnCancel
       '
       Me.btnCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
       Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
       Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
       Me.btnCancel.Location = New System.Drawing.Point(473, 352)
       Me.btnCancel.Name = "btnCancel"
       Me.btnCancel.Size = New System.Drawing.Size(80, 23)
       Me.btnCancel.TabIndex = 6
       Me.btnCancel.Text = "&Cancel"
       '
       'btnOk
       '
       Me.btnOk.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
       Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
       Me.btnOk.Location = New System.Drawing.Point(385, 352)
       Me.btnOk.Name = "btnOk"
       Me.btnOk.Size = New System.Drawing.Size(80, 23)
       Me.btnOk.TabIndex = 5
       Me.btnOk.Text = "&Ok"
       '
       'tabSettings
       '
       Me.tabSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                       Or System.Windows.Forms.AnchorStyles.Left) _
                       Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
       Me.tabSettings.Controls.Add(Me.tabGeneral)
       Me.tabSettings.Controls.Add(Me.tabRegularSchedule)
       Me.tabSettings.Controls.Add(Me.tabHolidaySchedule)
       Me.tabSettings.Location = New System.Drawing.Point(6, 9)
       Me.tabSettings.Name = "tabSettings"
       Me.tabSettings.SelectedIndex = 0
       Me.tabSettings.Size = New System.Drawing.Size(552, 335)
       Me.tabSettings.TabIndex = 503
       '
       'tabGeneral
       '
       Me.tabGeneral.Controls.Add(Me.Label3)
       Me.tabGeneral.Controls.Add(Me.spinTableTurn)
       Me.tabGeneral.Controls.Add(Me.btnRemoveTable)
       Me.tabGeneral.Controls.Add(Me.btnAddTable)
       Me.tabGeneral.Controls.Add(Me.btnTableProperties)
       Me.tabGeneral.Controls.Add(Me.lvTables)
       Me.tabGeneral.Controls.Add(Me.Label1)
       Me.tabGeneral.Controls.Add(Me.Label2)
       Me.tabGeneral.Controls.Add(Me.spinBookingInterval)
       Me.tabGeneral.Controls.Add(Me.Label8)
       Me.tabGeneral.Controls.Add(Me.Label33)
       Me.tabGeneral.Controls.Add(Me.Label34)
       Me.tabGeneral.Controls.Add(Me.txtSectionName)
       Me.tabGeneral.Controls.Add(Me.Label7)
       Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
       Me.tabGeneral.Name = "tabGeneral"
       Me.tabGeneral.Size = New System.Drawing.Size(544, 309)
       Me.tabGeneral.TabIndex = 3
       Me.tabGeneral.Text = "Overview"
       '
       'Label3
       '
       Me.Label3.Location = New System.Drawing.Point(24, 102)
       Me.Label3.Name = "Label3"
       Me.Label3.Size = New System.Drawing.Size(320, 16)
       Me.Label3.TabIndex = 533
       Me.Label3.Text = "Table turn time (minutes between individual table turns)"
       Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
       '
       'spinTableTurn
       '
       Me.spinTableTurn.EditValue = New Decimal(New Integer() {15, 0, 0, 0})
       Me.spinTableTurn.Location = New System.Drawing.Point(355, 102)
       Me.spinTableTurn.Name = "spinTableTurn"
       Me.spinTableTurn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
       Me.spinTableTurn.Properties.Increment = New Decimal(New Integer() {5, 0, 0, 0})
       Me.spinTableTurn.Properties.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
       Me.spinTableTurn.Properties.MinValue = New Decimal(New Integer() {5, 0, 0, 0})
       Me.spinTableTurn.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Far, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
       Me.spinTableTurn.Properties.UseCtrlIncrement = False
       Me.spinTableTurn.Size = New System.Drawing.Size(68, 19)
       Me.spinTableTurn.TabIndex = 532
       '
       'btnRemoveTable
       '
       Me.btnRemoveTable.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
       Me.btnRemoveTable.Enabled = False
       Me.btnRemoveTable.FlatStyle = System.Windows.Forms.FlatStyle.System
       Me.btnRemoveTable.Location = New System.Drawing.Point(448, 187)
       Me.btnRemoveTable.Name = "btnRemoveTable"
       Me.btnRemoveTable.Size = New System.Drawing.Size(80, 24)
       Me.btnRemoveTable.TabIndex = 530
       Me.btnRemoveTable.Text = "&Remove"
       '
       'btnAddTable
       '
       Me.btnAddTable.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
       Me.btnAddTable.FlatStyle = System.Windows.Forms.FlatStyle.System
       Me.btnAddTable.Location = New System.Drawing.Point(448, 160)
       Me.btnAddTable.Name = "btnAddTable"
       Me.btnAddTable.Size = New System.Drawing.Size(80, 24)
       Me.btnAddTable.TabIndex = 529
       Me.btnAddTable.Text = "&Add"
       '
       'btnTableProperties
       '
       Me.btnTableProperties.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
       Me.btnTableProperties.Enabled = False
       Me.btnTableProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
       Me.btnTableProperties.Location = New System.Drawing.Point(448, 219)
       Me.btnTableProperties.Name = "btnTableProperties"
       Me.btnTableProperties.Size = New System.Drawing.Size(80, 24)
       Me.btnTableProperties.TabIndex = 531
       Me.btnTableProperties.Text = "&Properties"
       '
       'lvTables
       '
       Me.lvTables.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                       Or System.Windows.Forms.AnchorStyles.Left) _
                       Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
       Me.lvTables.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
       Me.lvTables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
       Me.lvTables.FullRowSelect = True
       Me.lvTables.HideSelection = False
       Me.lvTables.Location = New System.Drawing.Point(24, 160)
       Me.lvTables.MultiSelect = False
       Me.lvTables.Name = "lvTables"
       Me.lvTables.Size = New System.Drawing.Size(360, 135)
       Me.lvTables.TabIndex = 528
       Me.lvTables.View = System.Windows.Forms.View.Details
       '
       'ColumnHeader4
       '
       Me.ColumnHeader4.Text = "Table"
       Me.ColumnHeader4.Width = 100
       '
       'ColumnHeader5
       '
       Me.ColumnHeader5.Text = "Size"
       Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
       '
       'ColumnHeader6
       '
       Me.ColumnHeader6.Text = "Note"
       Me.ColumnHeader6.Width = 180
       '
       'Label1
       '
       Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
       Me.Label1.Location = New System.Drawing.Point(32, 134)
       Me.Label1.Name = "Label1"
       Me.Label1.Size = New System.Drawing.Size(48, 16)
       Me.Label1.TabIndex = 526
       Me.Label1.Text = "Tables"
       Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
       '
       'Label2
       '
       Me.Label2.BackColor = System.Drawing.SystemColors.InactiveCaption
       Me.Label2.Location = New System.Drawing.Point(24, 142)
       Me.Label2.Name = "Label2"
       Me.Label2.Size = New System.Drawing.Size(300, 1)
       Me.Label2.TabIndex = 527
       '
       'spinBookingInterval
       '
       Me.spinBookingInterval.EditValue = "15"
       Me.spinBookingInterval.Location = New System.Drawing.Point(355, 78)
       Me.spinBookingInterval.Name = "spinBookingInterval"
       Me.spinBookingInterval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
       Me.spinBookingInterval.Properties.Increment = New Decimal(New Integer() {5, 0, 0, 0})
       Me.spinBookingInterval.Properties.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
       Me.spinBookingInterval.Properties.MinValue = New Decimal(New Integer() {5, 0, 0, 0})
       Me.spinBookingInterval.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Far, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
       Me.spinBookingInterval.Properties.UseCtrlIncrement = False
       Me.spinBookingInterval.Size = New System.Drawing.Size(68, 19)
       Me.spinBookingInterval.TabIndex = 524
       '
       'Label8
       '
       Me.Label8.Location = New System.Drawing.Point(24, 81)
       Me.Label8.Name = "Label8"
       Me.Label8.Size = New System.Drawing.Size(320, 16)
       Me.Label8.TabIndex = 523
       Me.Label8.Text = "Booking interval (minutes between reservation bookings)"
       Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
       '
       'Label33
       '
       Me.Label33.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
       Me.Label33.Location = New System.Drawing.Point(32, 14)
       Me.Label33.Name = "Label33"
       Me.Label33.Size = New System.Drawing.Size(104, 16)
       Me.Label33.TabIndex = 520
       Me.Label33.Text = "Booking Settings"
       Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
       '
       'Label34
       '
       Me.Label34.BackColor = System.Drawing.SystemColors.InactiveCaption
       Me.Label34.Location = New System.Drawing.Point(24, 22)
       Me.Label34.Name = "Label34"
       Me.Label34.Size = New System.Drawing.Size(300, 1)
       Me.Label34.TabIndex = 521
       '
       'txtSectionName
       '
       Me.txtSectionName.Location = New System.Drawing.Point(24, 52)
       Me.txtSectionName.Name = "txtSectionName"
       Me.txtSectionName.Size = New System.Drawing.Size(400, 19)
       Me.txtSectionName.TabIndex = 3
       '
       'Label7
       '
       Me.Label7.Location = New System.Drawing.Point(24, 36)
       Me.Label7.Name = "Label7"
       Me.Label7.Size = New System.Drawing.Size(100, 16)
       Me.Label7.TabIndex = 2
       Me.Label7.Text = "Section Name"
       Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
       '
       'tabRegularSchedule
       '
       Me.tabRegularSchedule.BackColor = System.Drawing.SystemColors.Control
       Me.tabRegularSchedule.Controls.Add(Me.gridRegularSchedule)
       Me.tabRegularSchedule.Location = New System.Drawing.Point(4, 22)
       Me.tabRegularSchedule.Name = "tabRegularSchedule"
       Me.tabRegularSchedule.Size = New System.Drawing.Size(544, 309)
       Me.tabRegularSchedule.TabIndex = 0
       Me.tabRegularSchedule.Text = "Regular Schedule"
       '
       'gridRegularSchedule
       '
       Me.gridRegularSchedule.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                       Or System.Windows.Forms.AnchorStyles.Left) _
                       Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
       Me.gridRegularSchedule.EmbeddedNavigator.Name = ""
       Me.gridRegularSchedule.Location = New System.Drawing.Point(11, 24)
       Me.gridRegularSchedule.MainView = Me.GridView2
       Me.gridRegularSchedule.Name = "gridRegularSchedule"
       Me.gridRegularSchedule.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.RepositoryItemTimeEdit1})
       Me.gridRegularSchedule.Size = New System.Drawing.Size(501, 248)
       Me.gridRegularSchedule.Styles.AddReplace("FocusedCell", New DevExpress.Utils.ViewStyle("FocusedCell", "GridView", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(152, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText))
       Me.gridRegularSchedule.Styles.AddReplace("Style1", New DevExpress.Utils.ViewStyleEx("Style1", Nothing, "", CType(1021, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
       Me.gridRegularSchedule.Styles.AddReplace("ColumnFilterButtonActive", New DevExpress.Utils.ViewStyleEx("ColumnFilterButtonActive", "Grid", System.Drawing.SystemColors.Control, System.Drawing.Color.Blue, System.Drawing.SystemColors.ControlLightLight, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
       Me.gridRegularSchedule.TabIndex = 517
       '
       'GridView2
       '
       Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn10, Me.GridColumn1, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn2})
       Me.GridView2.Name = "GridView2"
       Me.GridView2.OptionsBehavior.AutoSelectAllInEditor = False
       Me.GridView2.OptionsBehavior.AutoUpdateTotalSummary = False
       Me.GridView2.OptionsBehavior.UseNewCustomFilterDialog = True
       Me.GridView2.OptionsDetail.AllowZoomDetail = False
       Me.GridView2.OptionsDetail.EnableMasterViewMode = False
       Me.GridView2.OptionsNavigation.AutoMoveRowFocus = False
       Me.GridView2.OptionsNavigation.UseTabKey = False
       Me.GridView2.OptionsPrint.ExpandAllDetails = True
       Me.GridView2.OptionsPrint.PrintFilterInfo = True
       Me.GridView2.OptionsPrint.PrintHorzLines = False
       Me.GridView2.OptionsPrint.PrintVertLines = False
       Me.GridView2.OptionsView.ColumnAutoWidth = False
       Me.GridView2.OptionsView.ShowDetailButtons = False
       Me.GridView2.OptionsView.ShowGroupedColumns = True
       Me.GridView2.OptionsView.ShowGroupPanel = False
       Me.GridView2.OptionsView.ShowHorzLines = False
       Me.GridView2.OptionsView.ShowIndicator = False
       Me.GridView2.OptionsView.ShowVertLines = False
       '
       'GridColumn10
       '
       Me.GridColumn10.Caption = "Enabled"
       Me.GridColumn10.ColumnEdit = Me.RepositoryItemCheckEdit1
       Me.GridColumn10.FieldName = "Enabled"
       Me.GridColumn10.Name = "GridColumn10"
       Me.GridColumn10.VisibleIndex = 0
       '
       'GridColumn1
       '
       Me.GridColumn1.Caption = "Day"
       Me.GridColumn1.DisplayFormat.FormatString = "d"
       Me.GridColumn1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
       Me.GridColumn1.FieldName = "Name"
       Me.GridColumn1.Name = "GridColumn1"
       Me.GridColumn1.Options = CType(136, DevExpress.XtraGrid.Columns.ColumnOptions)
       Me.GridColumn1.VisibleIndex = 1
       Me.GridColumn1.Width = 100
       '
       'GridColumn3
       '
       Me.GridColumn3.Caption = "Open"
       Me.GridColumn3.ColumnEdit = Me.RepositoryItemCheckEdit1
       Me.GridColumn3.FieldName = "IsOpen"
       Me.GridColumn3.HeaderStyleName = "Style1"
       Me.GridColumn3.Name = "GridColumn3"
       Me.GridColumn3.Options = CType(136, DevExpress.XtraGrid.Columns.ColumnOptions)
       Me.GridColumn3.VisibleIndex = 2
       Me.GridColumn3.Width = 60
       '
       'GridColumn4
       '
       Me.GridColumn4.Caption = "Opening"
       Me.GridColumn4.ColumnEdit = Me.RepositoryItemTimeEdit1
       Me.GridColumn4.FieldName = "OpeningTime"
       Me.GridColumn4.Name = "GridColumn4"
       Me.GridColumn4.Options = CType(136, DevExpress.XtraGrid.Columns.ColumnOptions)
       Me.GridColumn4.VisibleIndex = 3
       Me.GridColumn4.Width = 100
       '
       'RepositoryItemTimeEdit1
       '
       Me.RepositoryItemTimeEdit1.AutoHeight = False
       Me.RepositoryItemTimeEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
       Me.RepositoryItemTimeEdit1.Name = "RepositoryItemTimeEdit1"
       Me.RepositoryItemTimeEdit1.TimeFormat = DevExpress.XtraEditors.Controls.TimeFormat.HourMin
       Me.RepositoryItemTimeEdit1.UseCtrlIncrement = True
       '
       'GridColumn5
       '
       Me.GridColumn5.Caption = "Closing"
       Me.GridColumn5.ColumnEdit = Me.RepositoryItemTimeEdit1
       Me.GridColumn5.FieldName = "ClosingTime"
       Me.GridColumn5.Name = "GridColumn5"
       Me.GridColumn5.Options = CType(136, DevExpress.XtraGrid.Columns.ColumnOptions)
       Me.GridColumn5.VisibleIndex = 4
       Me.GridColumn5.Width = 100
       '
       'GridColumn2
       '
       Me.GridColumn2.Caption = "GridColumn2"
       Me.GridColumn2.FieldName = "Sequence"
       Me.GridColumn2.Name = "GridColumn2"
       Me.GridColumn2.SortIndex = 0
       Me.GridColumn2.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
       '
       'tabHolidaySchedule
       '
       Me.tabHolidaySchedule.Controls.Add(Me.gridHolidaySchedule)
       Me.tabHolidaySchedule.Controls.Add(Me.lnkRemoveHoliday)
       Me.tabHolidaySchedule.Controls.Add(Me.lnkAddHoliday)
       Me.tabHolidaySchedule.Location = New System.Drawing.Point(4, 22)
       Me.tabHolidaySchedule.Name = "tabHolidaySchedule"
       Me.tabHolidaySchedule.Size = New System.Drawing.Size(544, 309)
       Me.tabHolidaySchedule.TabIndex = 1
       Me.tabHolidaySchedule.Text = "Holiday Schedule"
       '
       'gridHolidaySchedule
       '
       Me.gridHolidaySchedule.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                       Or System.Windows.Forms.AnchorStyles.Left) _
                       Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
       Me.gridHolidaySchedule.EmbeddedNavigator.Name = ""
       Me.gridHolidaySchedule.Location = New System.Drawing.Point(10, 16)
       Me.gridHolidaySchedule.MainView = Me.GridView1
       Me.gridHolidaySchedule.Name = "gridHolidaySchedule"
       Me.gridHolidaySchedule.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.RepositoryItemTimeEdit2})
       Me.gridHolidaySchedule.Size = New System.Drawing.Size(510, 240)
       Me.gridHolidaySchedule.Styles.AddReplace("FocusedCell", New DevExpress.Utils.ViewStyle("FocusedCell", "GridView", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(152, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Highlight, System.Drawing.SystemColors.HighlightText))
       Me.gridHolidaySchedule.Styles.AddReplace("Style1", New DevExpress.Utils.ViewStyleEx("Style1", Nothing, "", CType(1021, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
       Me.gridHolidaySchedule.Styles.AddReplace("ColumnFilterButtonActive", New DevExpress.Utils.ViewStyleEx("ColumnFilterButtonActive", "Grid", System.Drawing.SystemColors.Control, System.Drawing.Color.Blue, System.Drawing.SystemColors.ControlLightLight, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
       Me.gridHolidaySchedule.TabIndex = 518
       '
       'GridView1
       '
       Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9})
       Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
       Me.GridView1.Name = "GridView1"
       Me.GridView1.OptionsBehavior.AutoSelectAllInEditor = False
       Me.GridView1.OptionsBehavior.AutoUpdateTotalSummary = False
       Me.GridView1.OptionsBehavior.Editable = False
       Me.GridView1.OptionsBehavior.UseNewCustomFilterDialog = True
       Me.GridView1.OptionsDetail.AllowZoomDetail = False
       Me.GridView1.OptionsDetail.EnableMasterViewMode = False
       Me.GridView1.OptionsNavigation.AutoMoveRowFocus = False
       Me.GridView1.OptionsNavigation.UseTabKey = False
       Me.GridView1.OptionsPrint.ExpandAllDetails = True
       Me.GridView1.OptionsPrint.PrintFilterInfo = True
       Me.GridView1.OptionsPrint.PrintHorzLines = False
       Me.GridView1.OptionsPrint.PrintVertLines = False
       Me.GridView1.OptionsView.ColumnAutoWidth = False
       Me.GridView1.OptionsView.ShowDetailButtons = False
       Me.GridView1.OptionsView.ShowGroupedColumns = True
       Me.GridView1.OptionsView.ShowGroupPanel = False
       Me.GridView1.OptionsView.ShowHorzLines = False
       Me.GridView1.OptionsView.ShowIndicator = False
       Me.GridView1.OptionsView.ShowVertLines = False
       Me.GridView1.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.Default
       '
       'GridColumn6
       '
       Me.GridColumn6.Caption = "Date"
       Me.GridColumn6.DisplayFormat.FormatString = "d"
       Me.GridColumn6.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
       Me.GridColumn6.FieldName = "Date"
       Me.GridColumn6.Name = "GridColumn6"
       Me.GridColumn6.Options = CType(168, DevExpress.XtraGrid.Columns.ColumnOptions)
       Me.GridColumn6.SortIndex = 0
       Me.GridColumn6.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
       Me.GridColumn6.VisibleIndex = 0
       Me.GridColumn6.Width = 100
       '
       'GridColumn7
       '
       Me.GridColumn7.Caption = "Open"
       Me.GridColumn7.ColumnEdit = Me.RepositoryItemCheckEdit1
       Me.GridColumn7.FieldName = "IsOpen"
       Me.GridColumn7.HeaderStyleName = "Style1"
       Me.GridColumn7.Name = "GridColumn7"
       Me.GridColumn7.Options = CType(168, DevExpress.XtraGrid.Columns.ColumnOptions)
       Me.GridColumn7.VisibleIndex = 1
       Me.GridColumn7.Width = 60
       '
       'GridColumn8
       '
       Me.GridColumn8.Caption = "Opening"
       Me.GridColumn8.ColumnEdit = Me.RepositoryItemTimeEdit2
       Me.GridColumn8.FieldName = "OpeningTime"
       Me.GridColumn8.Name = "GridColumn8"
       Me.GridColumn8.Options = CType(168, DevExpress.XtraGrid.Columns.ColumnOptions)
       Me.GridColumn8.VisibleIndex = 2
       Me.GridColumn8.Width = 100
       '
       'RepositoryItemTimeEdit2
       '
       Me.RepositoryItemTimeEdit2.AutoHeight = False
       Me.RepositoryItemTimeEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
       Me.RepositoryItemTimeEdit2.Name = "RepositoryItemTimeEdit2"
       Me.RepositoryItemTimeEdit2.TimeFormat = DevExpress.XtraEditors.Controls.TimeFormat.HourMin
       Me.RepositoryItemTimeEdit2.UseCtrlIncrement = True
       '
       'GridColumn9
       '
       Me.GridColumn9.Caption = "Closing"
       Me.GridColumn9.ColumnEdit = Me.RepositoryItemTimeEdit2
       Me.GridColumn9.FieldName = "ClosingTime"
       Me.GridColumn9.Name = "GridColumn9"
       Me.GridColumn9.Options = CType(168, DevExpress.XtraGrid.Columns.ColumnOptions)
       Me.GridColumn9.VisibleIndex = 3
       Me.GridColumn9.Width = 100
       '
       'lnkRemoveHoliday
       '
       Me.lnkRemoveHoliday.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
       Me.lnkRemoveHoliday.Enabled = False
       Me.lnkRemoveHoliday.Location = New System.Drawing.Point(10, 289)
       Me.lnkRemoveHoliday.Name = "lnkRemoveHoliday"
       Me.lnkRemoveHoliday.Size = New System.Drawing.Size(120, 16)
       Me.lnkRemoveHoliday.TabIndex = 470
       Me.lnkRemoveHoliday.TabStop = True
       Me.lnkRemoveHoliday.Text = "Remove this Holiday"
       '
       'lnkAddHoliday
       '
       Me.lnkAddHoliday.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
       Me.lnkAddHoliday.Location = New System.Drawing.Point(10, 272)
       Me.lnkAddHoliday.Name = "lnkAddHoliday"
       Me.lnkAddHoliday.Size = New System.Drawing.Size(100, 16)
       Me.lnkAddHoliday.TabIndex = 469
       Me.lnkAddHoliday.TabStop = True
       Me.lnkAddHoliday.Text = "Add new Holiday"
       '
       'SectionSettings
       '
       Me.AcceptButton = Me.btnOk
       Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
       Me.CancelButton = Me.btnCancel
       Me.ClientSize = New System.Drawing.Size(568, 382)
       Me.Controls.Add(Me.tabSettings)
       Me.Controls.Add(Me.btnOk)
       Me.Controls.Add(Me.btnCancel)
       Me.Name = "SectionSettings"
       Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
       Me.Text = "Configure Section Settings"
       CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
       Me.tabSettings.ResumeLayout(False)
       Me.tabGeneral.ResumeLayout(False)
       CType(Me.spinTableTurn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.spinBookingInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.txtSectionName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
       Me.tabRegularSchedule.ResumeLayout(False)
       CType(Me.gridRegularSchedule, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
       Me.tabHolidaySchedule.ResumeLayout(False)
       CType(Me.gridHolidaySchedule, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.RepositoryItemTimeEdit2, System.ComponentModel.ISupportInitialize).EndInit()
       Me.ResumeLayout(False)

   End Sub

End Class
