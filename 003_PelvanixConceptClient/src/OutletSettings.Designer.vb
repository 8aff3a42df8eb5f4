Partial Class OutletSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.tabSettings = New System.Windows.Forms.TabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.txtOutletName = New DevExpress.XtraEditors.TextEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabRegularSchedule = New System.Windows.Forms.TabPage
        Me.gridRegularSchedule = New DevExpress.XtraGrid.GridControl
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemTimeEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.tabHolidaySchedule = New System.Windows.Forms.TabPage
        Me.gridHolidaySchedule = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.lnkRemoveHoliday = New System.Windows.Forms.LinkLabel
        Me.lnkAddHoliday = New System.Windows.Forms.LinkLabel
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSettings.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        CType(Me.txtOutletName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRegularSchedule.SuspendLayout()
        CType(Me.gridRegularSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHolidaySchedule.SuspendLayout()
        CType(Me.gridHolidaySchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(471, 350)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(383, 350)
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
        Me.tabSettings.Location = New System.Drawing.Point(8, 16)
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.SelectedIndex = 0
        Me.tabSettings.Size = New System.Drawing.Size(544, 328)
        Me.tabSettings.TabIndex = 503
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.txtOutletName)
        Me.tabGeneral.Controls.Add(Me.Label1)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(536, 302)
        Me.tabGeneral.TabIndex = 2
        Me.tabGeneral.Text = "General"
        '
        'txtOutletName
        '
        Me.txtOutletName.Location = New System.Drawing.Point(24, 66)
        Me.txtOutletName.Name = "txtOutletName"
        Me.txtOutletName.Size = New System.Drawing.Size(312, 19)
        Me.txtOutletName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Outlet Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabRegularSchedule
        '
        Me.tabRegularSchedule.BackColor = System.Drawing.SystemColors.Control
        Me.tabRegularSchedule.Controls.Add(Me.gridRegularSchedule)
        Me.tabRegularSchedule.Location = New System.Drawing.Point(4, 22)
        Me.tabRegularSchedule.Name = "tabRegularSchedule"
        Me.tabRegularSchedule.Size = New System.Drawing.Size(536, 302)
        Me.tabRegularSchedule.TabIndex = 0
        Me.tabRegularSchedule.Text = "Regular Schedule"
        '
        'gridRegularSchedule
        '
        Me.gridRegularSchedule.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.gridRegularSchedule.EmbeddedNavigator.Name = ""
        Me.gridRegularSchedule.Location = New System.Drawing.Point(11, 24)
        Me.gridRegularSchedule.MainView = Me.GridView2
        Me.gridRegularSchedule.Name = "gridRegularSchedule"
        Me.gridRegularSchedule.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.RepositoryItemTimeEdit1})
        Me.gridRegularSchedule.Size = New System.Drawing.Size(501, 248)
        Me.gridRegularSchedule.Styles.AddReplace("FocusedCell", New DevExpress.Utils.ViewStyle("FocusedCell", "GridView", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseImage, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText))
        Me.gridRegularSchedule.Styles.AddReplace("Style1", New DevExpress.Utils.ViewStyleEx("Style1", Nothing, "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseVertAlignment Or DevExpress.Utils.StyleOptions.UseWordWrap, True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridRegularSchedule.Styles.AddReplace("ColumnFilterButtonActive", New DevExpress.Utils.ViewStyleEx("ColumnFilterButtonActive", "Grid", System.Drawing.SystemColors.Control, System.Drawing.Color.Blue, System.Drawing.SystemColors.ControlLightLight, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridRegularSchedule.TabIndex = 516
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn2})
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
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Day"
        Me.GridColumn1.DisplayFormat.FormatString = "d"
        Me.GridColumn1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridColumn1.FieldName = "Name"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Options = CType(136, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.GridColumn1.VisibleIndex = 0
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
        Me.GridColumn3.VisibleIndex = 1
        Me.GridColumn3.Width = 60
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Opening"
        Me.GridColumn4.ColumnEdit = Me.RepositoryItemTimeEdit1
        Me.GridColumn4.FieldName = "OpeningTime"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Options = CType(136, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.GridColumn4.VisibleIndex = 2
        Me.GridColumn4.Width = 100
        '
        'RepositoryItemTimeEdit1
        '
        Me.RepositoryItemTimeEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.GridColumn5.VisibleIndex = 3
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
        Me.tabHolidaySchedule.Size = New System.Drawing.Size(536, 302)
        Me.tabHolidaySchedule.TabIndex = 1
        Me.tabHolidaySchedule.Text = "Holiday Schedule"
        '
        'gridHolidaySchedule
        '
        Me.gridHolidaySchedule.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.gridHolidaySchedule.EmbeddedNavigator.Name = ""
        Me.gridHolidaySchedule.Location = New System.Drawing.Point(10, 16)
        Me.gridHolidaySchedule.MainView = Me.GridView1
        Me.gridHolidaySchedule.Name = "gridHolidaySchedule"
        Me.gridHolidaySchedule.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.RepositoryItemTimeEdit1})
        Me.gridHolidaySchedule.Size = New System.Drawing.Size(510, 240)
        Me.gridHolidaySchedule.Styles.AddReplace("FocusedCell", New DevExpress.Utils.ViewStyle("FocusedCell", "GridView", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseImage, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Highlight, System.Drawing.SystemColors.HighlightText))
        Me.gridHolidaySchedule.Styles.AddReplace("Style1", New DevExpress.Utils.ViewStyleEx("Style1", Nothing, "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseVertAlignment Or DevExpress.Utils.StyleOptions.UseWordWrap, True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridHolidaySchedule.Styles.AddReplace("ColumnFilterButtonActive", New DevExpress.Utils.ViewStyleEx("ColumnFilterButtonActive", "Grid", System.Drawing.SystemColors.Control, System.Drawing.Color.Blue, System.Drawing.SystemColors.ControlLightLight, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridHolidaySchedule.TabIndex = 517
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
        Me.GridView1.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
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
        Me.GridColumn8.ColumnEdit = Me.RepositoryItemTimeEdit1
        Me.GridColumn8.FieldName = "OpeningTime"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.Options = CType(168, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.GridColumn8.VisibleIndex = 2
        Me.GridColumn8.Width = 100
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "Closing"
        Me.GridColumn9.ColumnEdit = Me.RepositoryItemTimeEdit1
        Me.GridColumn9.FieldName = "ClosingTime"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.Options = CType(168, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.GridColumn9.VisibleIndex = 3
        Me.GridColumn9.Width = 100
        '
        'lnkRemoveHoliday
        '
        Me.lnkRemoveHoliday.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkRemoveHoliday.Enabled = False
        Me.lnkRemoveHoliday.Location = New System.Drawing.Point(10, 282)
        Me.lnkRemoveHoliday.Name = "lnkRemoveHoliday"
        Me.lnkRemoveHoliday.Size = New System.Drawing.Size(120, 16)
        Me.lnkRemoveHoliday.TabIndex = 470
        Me.lnkRemoveHoliday.TabStop = True
        Me.lnkRemoveHoliday.Text = "Remove this Holiday"
        '
        'lnkAddHoliday
        '
        Me.lnkAddHoliday.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkAddHoliday.Location = New System.Drawing.Point(10, 265)
        Me.lnkAddHoliday.Name = "lnkAddHoliday"
        Me.lnkAddHoliday.Size = New System.Drawing.Size(100, 16)
        Me.lnkAddHoliday.TabIndex = 469
        Me.lnkAddHoliday.TabStop = True
        Me.lnkAddHoliday.Text = "Add new Holiday"
        '
        'OutletSettings
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(568, 382)
        Me.Controls.Add(Me.tabSettings)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "OutletSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Outlet Settings"
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSettings.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        CType(Me.txtOutletName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRegularSchedule.ResumeLayout(False)
        CType(Me.gridRegularSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHolidaySchedule.ResumeLayout(False)
        CType(Me.gridHolidaySchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lnkRemoveHoliday As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAddHoliday As System.Windows.Forms.LinkLabel
    Friend WithEvents tabRegularSchedule As System.Windows.Forms.TabPage
    Friend WithEvents tabHolidaySchedule As System.Windows.Forms.TabPage
    Friend WithEvents tabSettings As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOutletName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gridRegularSchedule As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemTimeEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridHolidaySchedule As DevExpress.XtraGrid.GridControl
End Class
