Partial Class BookingDialog
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim Override2 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim ScrollBarLook1 As Infragistics.Win.UltraWinScrollBar.ScrollBarLook = New Infragistics.Win.UltraWinScrollBar.ScrollBarLook
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BookingDialog))
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("BookingType")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTool1")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Guests")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar2")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGuest")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditGuest")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearGuest")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Recurrence")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteBooking")
        Dim LabelTool2 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("spacer")
        Dim LabelTool3 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("Booking Type:")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Regular", "BookingType")
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Hold", "BookingType")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTool1")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Guests")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGuest")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearGuest")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGuest")
        Dim appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearGuest")
        Dim appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Booking")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Regular", "BookingType")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Hold", "BookingType")
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Regular", "BookingType")
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Hold", "BookingType")
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim LabelTool1 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("spacer")
        Dim LabelTool4 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("Booking Type:")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Recurrence")
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteBooking")
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditGuest")
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.spinGuests = New DevExpress.XtraEditors.SpinEdit
        Me.cmbTime = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtTakenBy = New DevExpress.XtraEditors.TextEdit
        Me.StyleController1 = New DevExpress.XtraEditors.StyleController
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtNote = New DevExpress.XtraEditors.MemoEdit
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.panelInfo = New System.Windows.Forms.Panel
        Me.lblInfo = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.spinTurnTime = New DevExpress.XtraEditors.SpinEdit
        Me.cmbStatus = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label54 = New System.Windows.Forms.Label
        Me.popupGuests = New DevExpress.XtraEditors.PopupContainerEdit
        Me.PopupContainerControl1 = New DevExpress.XtraEditors.PopupContainerControl
        Me.gridGuests = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gcOid = New DevExpress.XtraGrid.Columns.GridColumn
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
        Me.gcNote = New DevExpress.XtraGrid.Columns.GridColumn
        Me.txtGuestSearch = New DevExpress.XtraEditors.TextEdit
        Me.cmbGuestSearchIn = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbTables = New DevExpress.XtraEditors.PopupContainerEdit
        Me.PopupContainerControl2 = New DevExpress.XtraEditors.PopupContainerControl
        Me.UltraTree1 = New Infragistics.Win.UltraWinTree.UltraTree
        Me.lblTableNote = New System.Windows.Forms.Label
        Me.popupLocation = New DevExpress.XtraEditors.PopupContainerEdit
        Me.DateEdit1 = New DevExpress.XtraEditors.DateEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtUserField2 = New DevExpress.XtraEditors.MemoEdit
        Me.txtUserField1 = New DevExpress.XtraEditors.MemoEdit
        Me.lblUserField2 = New System.Windows.Forms.Label
        Me.lblUserField1 = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.PersistentRepository1 = New DevExpress.XtraEditors.Repository.PersistentRepository
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ReservationDialog_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ReservationDialog_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ReservationDialog_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ReservationDialog_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.Label14 = New System.Windows.Forms.Label
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.spinGuests.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTakenBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelInfo.SuspendLayout()
        CType(Me.spinTurnTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupGuests.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControl1.SuspendLayout()
        CType(Me.gridGuests, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGuestSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGuestSearchIn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTables.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControl2.SuspendLayout()
        CType(Me.UltraTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.txtUserField2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserField1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.cmbTime)
        Me.UltraTabPageControl1.Controls.Add(Me.Label14)
        Me.UltraTabPageControl1.Controls.Add(Me.spinGuests)
        Me.UltraTabPageControl1.Controls.Add(Me.Label12)
        Me.UltraTabPageControl1.Controls.Add(Me.txtTakenBy)
        Me.UltraTabPageControl1.Controls.Add(Me.Label3)
        Me.UltraTabPageControl1.Controls.Add(Me.lblStatus)
        Me.UltraTabPageControl1.Controls.Add(Me.Label11)
        Me.UltraTabPageControl1.Controls.Add(Me.txtNote)
        Me.UltraTabPageControl1.Controls.Add(Me.Label10)
        Me.UltraTabPageControl1.Controls.Add(Me.Label9)
        Me.UltraTabPageControl1.Controls.Add(Me.Label4)
        Me.UltraTabPageControl1.Controls.Add(Me.panelInfo)
        Me.UltraTabPageControl1.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.spinTurnTime)
        Me.UltraTabPageControl1.Controls.Add(Me.cmbStatus)
        Me.UltraTabPageControl1.Controls.Add(Me.Label54)
        Me.UltraTabPageControl1.Controls.Add(Me.popupGuests)
        Me.UltraTabPageControl1.Controls.Add(Me.cmbTables)
        Me.UltraTabPageControl1.Controls.Add(Me.popupLocation)
        Me.UltraTabPageControl1.Controls.Add(Me.DateEdit1)
        Me.UltraTabPageControl1.Controls.Add(Me.Label5)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(631, 367)
        '
        'spinGuests
        '
        Me.spinGuests.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spinGuests.Location = New System.Drawing.Point(504, 59)
        Me.spinGuests.Name = "spinGuests"
        Me.spinGuests.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.spinGuests.Properties.DisplayFormat.FormatString = "{0} guests"
        Me.spinGuests.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spinGuests.Properties.EditFormat.FormatString = "{0} guests"
        Me.spinGuests.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spinGuests.Properties.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.spinGuests.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.spinGuests.Properties.UseCtrlIncrement = False
        Me.spinGuests.Size = New System.Drawing.Size(104, 19)
        Me.spinGuests.TabIndex = 2
        '
        'cmbTime
        '
        Me.cmbTime.EditValue = ""
        Me.cmbTime.Location = New System.Drawing.Point(96, 138)
        Me.cmbTime.Name = "cmbTime"
        Me.cmbTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTime.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbTime.Size = New System.Drawing.Size(176, 19)
        Me.cmbTime.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label12.Location = New System.Drawing.Point(16, 321)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(592, 1)
        Me.Label12.TabIndex = 628
        '
        'txtTakenBy
        '
        Me.txtTakenBy.Location = New System.Drawing.Point(96, 334)
        Me.txtTakenBy.Name = "txtTakenBy"
        Me.txtTakenBy.Size = New System.Drawing.Size(512, 19)
        Me.txtTakenBy.StyleController = Me.StyleController1
        Me.txtTakenBy.TabIndex = 9
        '
        'StyleController1
        '
        Me.StyleController1.LookAndFeel.UseDefaultLookAndFeel = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(16, 337)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 627
        Me.Label3.Text = "Taken By"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(350, 141)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(56, 16)
        Me.lblStatus.TabIndex = 624
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(416, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Guest count"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(96, 195)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(512, 112)
        Me.txtNote.StyleController = Me.StyleController1
        Me.txtNote.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(350, 114)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.TabIndex = 621
        Me.Label10.Text = "Tables"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(16, 167)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 620
        Me.Label9.Text = "Duration"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 618
        Me.Label4.Text = "Date"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelInfo
        '
        Me.panelInfo.BackColor = System.Drawing.SystemColors.ControlDark
        Me.panelInfo.Controls.Add(Me.lblInfo)
        Me.panelInfo.Location = New System.Drawing.Point(12, 5)
        Me.panelInfo.Name = "panelInfo"
        Me.panelInfo.Size = New System.Drawing.Size(604, 20)
        Me.panelInfo.TabIndex = 617
        Me.panelInfo.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblInfo.Location = New System.Drawing.Point(6, 2)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(586, 16)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "This booking occurs in the past."
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 616
        Me.Label2.Text = "Location"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Location = New System.Drawing.Point(16, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(592, 1)
        Me.Label1.TabIndex = 614
        '
        'spinTurnTime
        '
        Me.spinTurnTime.EditValue = New Decimal(New Integer() {90, 0, 0, 0})
        Me.spinTurnTime.Location = New System.Drawing.Point(96, 164)
        Me.spinTurnTime.Name = "spinTurnTime"
        Me.spinTurnTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.spinTurnTime.Properties.DisplayFormat.FormatString = "{0} minutes"
        Me.spinTurnTime.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spinTurnTime.Properties.EditFormat.FormatString = "{0} minutes"
        Me.spinTurnTime.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spinTurnTime.Properties.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spinTurnTime.Properties.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.spinTurnTime.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.spinTurnTime.Properties.UseCtrlIncrement = False
        Me.spinTurnTime.Size = New System.Drawing.Size(176, 19)
        Me.spinTurnTime.StyleController = Me.StyleController1
        Me.spinTurnTime.TabIndex = 5
        '
        'cmbStatus
        '
        Me.cmbStatus.Location = New System.Drawing.Point(432, 138)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStatus.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbStatus.Size = New System.Drawing.Size(176, 19)
        Me.cmbStatus.StyleController = Me.StyleController1
        Me.cmbStatus.TabIndex = 7
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(16, 36)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(56, 16)
        Me.Label54.TabIndex = 601
        Me.Label54.Text = "Guest"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'popupGuests
        '
        Me.popupGuests.EditValue = ""
        Me.popupGuests.Location = New System.Drawing.Point(96, 33)
        Me.popupGuests.Name = "popupGuests"
        Me.popupGuests.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.popupGuests.Properties.CloseOnOuterMouseClick = False
        Me.popupGuests.Properties.PopupControl = Me.PopupContainerControl1
        Me.popupGuests.Size = New System.Drawing.Size(512, 19)
        Me.popupGuests.StyleController = Me.StyleController1
        Me.popupGuests.TabIndex = 0
        '
        'PopupContainerControl1
        '
        Me.PopupContainerControl1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PopupContainerControl1.Controls.Add(Me.gridGuests)
        Me.PopupContainerControl1.Controls.Add(Me.txtGuestSearch)
        Me.PopupContainerControl1.Controls.Add(Me.cmbGuestSearchIn)
        Me.PopupContainerControl1.Controls.Add(Me.Label6)
        Me.PopupContainerControl1.Controls.Add(Me.Label8)
        Me.PopupContainerControl1.Location = New System.Drawing.Point(728, 192)
        Me.PopupContainerControl1.Name = "PopupContainerControl1"
        Me.PopupContainerControl1.Size = New System.Drawing.Size(525, 250)
        Me.PopupContainerControl1.TabIndex = 507
        '
        'gridGuests
        '
        '
        'gridGuests.EmbeddedNavigator
        '
        Me.gridGuests.EmbeddedNavigator.Name = ""
        Me.gridGuests.Location = New System.Drawing.Point(0, 38)
        Me.gridGuests.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.gridGuests.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gridGuests.MainView = Me.GridView1
        Me.gridGuests.Name = "gridGuests"
        Me.gridGuests.Size = New System.Drawing.Size(525, 212)
        Me.gridGuests.Styles.AddReplace("EvenRow", New DevExpress.Utils.ViewStyleEx("EvenRow", "Grid", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor, System.Drawing.SystemColors.Info, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Info, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal))
        Me.gridGuests.Styles.AddReplace("FocusedCell", New DevExpress.Utils.ViewStyleEx("FocusedCell", "Grid", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), CType(0, DevExpress.Utils.StyleOptions), System.Drawing.SystemColors.Highlight, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.InactiveCaption, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridGuests.Styles.AddReplace("ColumnFilterButtonActive", New DevExpress.Utils.ViewStyleEx("ColumnFilterButtonActive", "Grid", System.Drawing.SystemColors.Control, System.Drawing.Color.Blue, System.Drawing.SystemColors.ControlLightLight, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridGuests.TabIndex = 506
        Me.gridGuests.Text = "GridControl1"
        '
        'GridView1
        '
        Me.GridView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcOid, Me.gcName, Me.gcFirstName, Me.gcLastName, Me.gcMemberNumber, Me.gcMemberStatus, Me.gcMemberSince, Me.gcAmountSpent, Me.gcPointsBalance, Me.gcPointsTotal, Me.gcTelephone, Me.gcAddressStreet, Me.gcAddressCity, Me.gcAddressState, Me.gcPhoto, Me.gcNote})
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
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowHorzLines = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.OptionsView.ShowVertLines = False
        '
        'gcOid
        '
        Me.gcOid.Caption = "ID"
        Me.gcOid.FieldName = "Oid"
        Me.gcOid.Name = "gcOid"
        Me.gcOid.Width = 150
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
        Me.gcPhoto.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.gcPhoto.FieldName = "Image"
        Me.gcPhoto.Name = "gcPhoto"
        Me.gcPhoto.Options = CType(399, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.gcPhoto.Width = 60
        '
        'gcNote
        '
        Me.gcNote.Caption = "Note"
        Me.gcNote.FieldName = "Note"
        Me.gcNote.Name = "gcNote"
        Me.gcNote.VisibleIndex = 9
        Me.gcNote.Width = 200
        '
        'txtGuestSearch
        '
        Me.txtGuestSearch.Location = New System.Drawing.Point(72, 8)
        Me.txtGuestSearch.Name = "txtGuestSearch"
        Me.txtGuestSearch.Size = New System.Drawing.Size(176, 19)
        Me.txtGuestSearch.TabIndex = 502
        '
        'cmbGuestSearchIn
        '
        Me.cmbGuestSearchIn.AllowDrop = True
        Me.cmbGuestSearchIn.Location = New System.Drawing.Point(320, 8)
        Me.cmbGuestSearchIn.Name = "cmbGuestSearchIn"
        Me.cmbGuestSearchIn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbGuestSearchIn.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbGuestSearchIn.Size = New System.Drawing.Size(176, 19)
        Me.cmbGuestSearchIn.TabIndex = 503
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 504
        Me.Label6.Text = "Search For:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(262, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 505
        Me.Label8.Text = "Search In:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTables
        '
        Me.cmbTables.EditValue = ""
        Me.cmbTables.Location = New System.Drawing.Point(432, 111)
        Me.cmbTables.Name = "cmbTables"
        Me.cmbTables.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTables.Properties.PopupControl = Me.PopupContainerControl2
        Me.cmbTables.Size = New System.Drawing.Size(176, 19)
        Me.cmbTables.StyleController = Me.StyleController1
        Me.cmbTables.TabIndex = 6
        '
        'PopupContainerControl2
        '
        Me.PopupContainerControl2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PopupContainerControl2.Controls.Add(Me.UltraTree1)
        Me.PopupContainerControl2.Controls.Add(Me.lblTableNote)
        Me.PopupContainerControl2.Location = New System.Drawing.Point(728, 16)
        Me.PopupContainerControl2.Name = "PopupContainerControl2"
        Me.PopupContainerControl2.Size = New System.Drawing.Size(280, 176)
        Me.PopupContainerControl2.TabIndex = 579
        '
        'UltraTree1
        '
        Me.UltraTree1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraTree1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTree1.FullRowSelect = True
        Me.UltraTree1.HideSelection = False
        Me.UltraTree1.Indent = 15
        Me.UltraTree1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTree1.Name = "UltraTree1"
        Me.UltraTree1.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.None
        Override2.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        Me.UltraTree1.NodeLevelOverrides.Add(Override1)
        Me.UltraTree1.NodeLevelOverrides.Add(Override2)
        ScrollBarLook1.MinMaxButtonsVisible = True
        Me.UltraTree1.ScrollBarLook = ScrollBarLook1
        Me.UltraTree1.ShowLines = False
        Me.UltraTree1.ShowRootLines = False
        Me.UltraTree1.Size = New System.Drawing.Size(280, 176)
        Me.UltraTree1.TabIndex = 582
        '
        'lblTableNote
        '
        Me.lblTableNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTableNote.BackColor = System.Drawing.Color.Transparent
        Me.lblTableNote.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.lblTableNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTableNote.Location = New System.Drawing.Point(6, 137)
        Me.lblTableNote.Name = "lblTableNote"
        Me.lblTableNote.Size = New System.Drawing.Size(264, 31)
        Me.lblTableNote.TabIndex = 583
        '
        'popupLocation
        '
        Me.popupLocation.Location = New System.Drawing.Point(96, 59)
        Me.popupLocation.Name = "popupLocation"
        Me.popupLocation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.popupLocation.Size = New System.Drawing.Size(288, 19)
        Me.popupLocation.StyleController = Me.StyleController1
        Me.popupLocation.TabIndex = 1
        '
        'DateEdit1
        '
        Me.DateEdit1.EditValue = New Date(2003, 4, 10, 0, 0, 0, 0)
        Me.DateEdit1.Location = New System.Drawing.Point(96, 111)
        Me.DateEdit1.Name = "DateEdit1"
        Me.DateEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Properties.DisplayFormat.FormatString = "ddd MMMM dd, yyyy"
        Me.DateEdit1.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.DateEdit1.Properties.EditFormat.FormatString = "ddd MMMM dd, yyyy"
        Me.DateEdit1.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.DateEdit1.Properties.ShowClear = False
        Me.DateEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.DateEdit1.Size = New System.Drawing.Size(176, 19)
        Me.DateEdit1.StyleController = Me.StyleController1
        Me.DateEdit1.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(16, 195)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 625
        Me.Label5.Text = "Notes"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.Label13)
        Me.UltraTabPageControl2.Controls.Add(Me.txtUserField2)
        Me.UltraTabPageControl2.Controls.Add(Me.txtUserField1)
        Me.UltraTabPageControl2.Controls.Add(Me.lblUserField2)
        Me.UltraTabPageControl2.Controls.Add(Me.lblUserField1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(631, 367)
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label13.Location = New System.Drawing.Point(16, 138)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(592, 1)
        Me.Label13.TabIndex = 615
        '
        'txtUserField2
        '
        Me.txtUserField2.EditValue = ""
        Me.txtUserField2.Location = New System.Drawing.Point(96, 160)
        Me.txtUserField2.Name = "txtUserField2"
        Me.txtUserField2.Size = New System.Drawing.Size(512, 72)
        Me.txtUserField2.TabIndex = 562
        '
        'txtUserField1
        '
        Me.txtUserField1.EditValue = ""
        Me.txtUserField1.Location = New System.Drawing.Point(96, 46)
        Me.txtUserField1.Name = "txtUserField1"
        Me.txtUserField1.Size = New System.Drawing.Size(512, 72)
        Me.txtUserField1.TabIndex = 561
        '
        'lblUserField2
        '
        Me.lblUserField2.BackColor = System.Drawing.Color.Transparent
        Me.lblUserField2.Location = New System.Drawing.Point(16, 160)
        Me.lblUserField2.Name = "lblUserField2"
        Me.lblUserField2.Size = New System.Drawing.Size(72, 16)
        Me.lblUserField2.TabIndex = 560
        Me.lblUserField2.Text = "User Field 2:"
        Me.lblUserField2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserField1
        '
        Me.lblUserField1.BackColor = System.Drawing.Color.Transparent
        Me.lblUserField1.Location = New System.Drawing.Point(16, 46)
        Me.lblUserField1.Name = "lblUserField1"
        Me.lblUserField1.Size = New System.Drawing.Size(72, 16)
        Me.lblUserField1.TabIndex = 559
        Me.lblUserField1.Text = "User Field 1:"
        Me.lblUserField1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolTipController1
        '
        Me.ToolTipController1.Style = New DevExpress.Utils.ViewStyle("ToolTip style")
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Location = New System.Drawing.Point(5, 59)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.UltraTabControl1.Size = New System.Drawing.Size(635, 393)
        Me.UltraTabControl1.TabIndex = 0
        Tab2.TabPage = Me.UltraTabPageControl1
        Tab2.Text = "Booking"
        Tab3.TabPage = Me.UltraTabPageControl2
        Tab3.Text = "Additional Information"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab2, Tab3})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(631, 367)
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ImageListSmall = Me.ImageList1
        OptionSet1.AllowAllUp = False
        Me.UltraToolbarsManager1.OptionSets.Add(OptionSet1)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        UltraToolbar1.Text = "UltraToolbar1"
        UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool5})
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.Text = "UltraToolbar2"
        ButtonTool3.InstanceProps.IsFirstInGroup = True
        ButtonTool6.InstanceProps.IsFirstInGroup = True
        ButtonTool7.InstanceProps.IsFirstInGroup = True
        LabelTool2.InstanceProps.Width = 25
        StateButtonTool3.Checked = True
        UltraToolbar2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, LabelTool2, LabelTool3, StateButtonTool3, StateButtonTool4})
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        Me.UltraToolbarsManager1.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraToolbarsManager1.ToolbarSettings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        PopupMenuTool2.SharedProps.Caption = "&File"
        ButtonTool9.InstanceProps.IsFirstInGroup = True
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9})
        PopupMenuTool3.SharedProps.Caption = "&Guests"
        PopupMenuTool3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11})
        appearance33.Image = 7
        ButtonTool12.SharedProps.AppearancesSmall.Appearance = appearance33
        ButtonTool12.SharedProps.Caption = "New"
        ButtonTool12.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool12.SharedProps.ToolTipText = "Create new guest profile"
        appearance34.Image = 8
        ButtonTool13.SharedProps.AppearancesSmall.Appearance = appearance34
        ButtonTool13.SharedProps.Caption = "Clear"
        ButtonTool13.SharedProps.Enabled = False
        ButtonTool13.SharedProps.ToolTipText = "Clear Selected Guest"
        appearance35.Image = 5
        ButtonTool1.SharedProps.AppearancesSmall.Appearance = appearance35
        ButtonTool1.SharedProps.Caption = "&Save and Close"
        ButtonTool1.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool1.SharedProps.ToolTipText = "Save this booking and return to previous screen"
        ButtonTool14.SharedProps.Caption = "E&xit"
        PopupMenuTool4.SharedProps.Caption = "&Booking"
        StateButtonTool1.Checked = True
        PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool1, StateButtonTool2})
        StateButtonTool5.Checked = True
        StateButtonTool5.OptionSetKey = "BookingType"
        appearance1.TextHAlign = Infragistics.Win.HAlign.Center
        StateButtonTool5.SharedProps.AppearancesSmall.Appearance = appearance1
        StateButtonTool5.SharedProps.Caption = "Regular"
        StateButtonTool5.SharedProps.Category = "BookingType"
        StateButtonTool5.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        StateButtonTool6.OptionSetKey = "BookingType"
        appearance2.TextHAlign = Infragistics.Win.HAlign.Center
        StateButtonTool6.SharedProps.AppearancesSmall.Appearance = appearance2
        StateButtonTool6.SharedProps.Caption = "Hold"
        StateButtonTool6.SharedProps.Category = "BookingType"
        StateButtonTool6.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        LabelTool1.SharedProps.Spring = True
        LabelTool4.SharedProps.Caption = "Booking Type:"
        appearance3.Image = 4
        ButtonTool15.SharedProps.AppearancesSmall.Appearance = appearance3
        ButtonTool15.SharedProps.Caption = "Rec&urrence"
        ButtonTool15.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool15.SharedProps.Enabled = False
        appearance4.Image = 6
        ButtonTool16.SharedProps.AppearancesSmall.Appearance = appearance4
        ButtonTool16.SharedProps.Caption = "Delete Booking"
        ButtonTool16.SharedProps.Enabled = False
        appearance5.Image = 3
        ButtonTool17.SharedProps.AppearancesSmall.Appearance = appearance5
        ButtonTool17.SharedProps.Caption = "Edit"
        ButtonTool17.SharedProps.Enabled = False
        ButtonTool17.SharedProps.ToolTipText = "Edit the selected guest profile"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2, PopupMenuTool3, ButtonTool12, ButtonTool13, ButtonTool1, ButtonTool14, PopupMenuTool4, StateButtonTool5, StateButtonTool6, LabelTool1, LabelTool4, ButtonTool15, ButtonTool16, ButtonTool17})
        '
        '_ReservationDialog_Toolbars_Dock_Area_Left
        '
        Me._ReservationDialog_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ReservationDialog_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ReservationDialog_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ReservationDialog_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 54)
        Me._ReservationDialog_Toolbars_Dock_Area_Left.Name = "_ReservationDialog_Toolbars_Dock_Area_Left"
        Me._ReservationDialog_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 402)
        Me._ReservationDialog_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ReservationDialog_Toolbars_Dock_Area_Right
        '
        Me._ReservationDialog_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ReservationDialog_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ReservationDialog_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ReservationDialog_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(644, 54)
        Me._ReservationDialog_Toolbars_Dock_Area_Right.Name = "_ReservationDialog_Toolbars_Dock_Area_Right"
        Me._ReservationDialog_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 402)
        Me._ReservationDialog_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ReservationDialog_Toolbars_Dock_Area_Top
        '
        Me._ReservationDialog_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ReservationDialog_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ReservationDialog_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ReservationDialog_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ReservationDialog_Toolbars_Dock_Area_Top.Name = "_ReservationDialog_Toolbars_Dock_Area_Top"
        Me._ReservationDialog_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(644, 54)
        Me._ReservationDialog_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ReservationDialog_Toolbars_Dock_Area_Bottom
        '
        Me._ReservationDialog_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ReservationDialog_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ReservationDialog_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ReservationDialog_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 456)
        Me._ReservationDialog_Toolbars_Dock_Area_Bottom.Name = "_ReservationDialog_Toolbars_Dock_Area_Bottom"
        Me._ReservationDialog_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(644, 0)
        Me._ReservationDialog_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(16, 141)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 16)
        Me.Label14.TabIndex = 631
        Me.Label14.Text = "Time"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BookingDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(644, 456)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.PopupContainerControl2)
        Me.Controls.Add(Me.PopupContainerControl1)
        Me.Controls.Add(Me._ReservationDialog_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ReservationDialog_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ReservationDialog_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._ReservationDialog_Toolbars_Dock_Area_Bottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "BookingDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Untitled - Booking"
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.spinGuests.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTakenBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelInfo.ResumeLayout(False)
        CType(Me.spinTurnTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupGuests.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControl1.ResumeLayout(False)
        CType(Me.gridGuests, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGuestSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGuestSearchIn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTables.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControl2.ResumeLayout(False)
        CType(Me.UltraTree1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.txtUserField2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserField1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents PersistentRepository1 As DevExpress.XtraEditors.Repository.PersistentRepository
    Friend WithEvents PopupContainerControl1 As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbGuestSearchIn As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtGuestSearch As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PopupContainerControl2 As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents UltraTree1 As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents StyleController1 As DevExpress.XtraEditors.StyleController
    Friend WithEvents popupLocation As DevExpress.XtraEditors.PopupContainerEdit
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gridGuests As DevExpress.XtraGrid.GridControl
    Friend WithEvents lblUserField2 As System.Windows.Forms.Label
    Friend WithEvents lblUserField1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents panelInfo As System.Windows.Forms.Panel
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents txtTakenBy As DevExpress.XtraEditors.TextEdit
    Friend WithEvents spinGuests As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtUserField2 As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtNote As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtUserField1 As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents spinTurnTime As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents cmbStatus As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents popupGuests As DevExpress.XtraEditors.PopupContainerEdit
    Friend WithEvents cmbTables As DevExpress.XtraEditors.PopupContainerEdit
    Friend WithEvents DateEdit1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ReservationDialog_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ReservationDialog_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ReservationDialog_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ReservationDialog_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblTableNote As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents gcLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcMemberNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcMemberStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcMemberSince As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcAmountSpent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPointsBalance As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPointsTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcTelephone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcAddressStreet As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcAddressCity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcAddressState As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPhoto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcNote As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcOid As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbTime As DevExpress.XtraEditors.ComboBoxEdit
End Class
