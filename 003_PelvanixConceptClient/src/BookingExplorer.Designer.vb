<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BookingExplorer
    Inherits Pelvanix.Concept.Client.ApplicationFramework.BaseModule

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BookingExplorer))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.gridBookings = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.colGuest = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSize = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcLocation = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcOutlet = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcSection = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTable = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNote = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCreated = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTakenBy = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu()
        Me.RepositoryItemDateEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.PrintingSystem1 = New DevExpress.XtraPrinting.PrintingSystem(Me.components)
        Me.PrintableComponentLink1 = New DevExpress.XtraPrinting.PrintableComponentLink(Me.components)
        CType(Me.gridBookings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'gridBookings
        '
        Me.gridBookings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridBookings.EmbeddedNavigator.Name = ""
        Me.gridBookings.Location = New System.Drawing.Point(0, 0)
        Me.gridBookings.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.gridBookings.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gridBookings.LookAndFeel.UseWindowsXPTheme = False
        Me.gridBookings.MainView = Me.GridView1
        Me.gridBookings.Name = "gridBookings"
        Me.gridBookings.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemComboBox1})
        Me.gridBookings.Size = New System.Drawing.Size(656, 429)
        Me.gridBookings.Styles.AddReplace("EvenRow", New DevExpress.Utils.ViewStyle("EvenRow", "GridView", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Info, System.Drawing.SystemColors.WindowText))
        Me.gridBookings.Styles.AddReplace("Style2", New DevExpress.Utils.ViewStyleEx("Style2", Nothing, "", DevExpress.Utils.StyleOptions.UseHorzAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.Empty, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridBookings.Styles.AddReplace("HorzLine", New DevExpress.Utils.ViewStyle("HorzLine", "GridView", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.WhiteSmoke, System.Drawing.SystemColors.ControlDark))
        Me.gridBookings.Styles.AddReplace("FocusedCell", New DevExpress.Utils.ViewStyle("FocusedCell", "GridView", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.None, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.Transparent, System.Drawing.SystemColors.ControlText))
        Me.gridBookings.Styles.AddReplace("OddRow", New DevExpress.Utils.ViewStyle("OddRow", "GridView", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.None, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.White, System.Drawing.SystemColors.WindowText))
        Me.gridBookings.Styles.AddReplace("Style1", New DevExpress.Utils.ViewStyle("Style1", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.UseHorzAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.Color.Transparent, System.Drawing.SystemColors.WindowText))
        Me.gridBookings.Styles.AddReplace("ColumnFilterButtonActive", New DevExpress.Utils.ViewStyleEx("ColumnFilterButtonActive", "Grid", System.Drawing.SystemColors.Control, System.Drawing.Color.Blue, System.Drawing.SystemColors.ControlLightLight, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.gridBookings.TabIndex = 2
        '
        'GridView1
        '
        Me.GridView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colID, Me.gcDate, Me.colTime, Me.gcStatus, Me.colGuest, Me.colSize, Me.gcLocation, Me.gcOutlet, Me.gcSection, Me.colTable, Me.colNote, Me.colCreated, Me.colTakenBy})
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AutoSelectAllInEditor = False
        Me.GridView1.OptionsBehavior.ShowAllTableValuesInFilterPopup = True
        Me.GridView1.OptionsBehavior.UseNewCustomFilterDialog = True
        Me.GridView1.OptionsDetail.AllowZoomDetail = False
        Me.GridView1.OptionsDetail.EnableMasterViewMode = False
        Me.GridView1.OptionsNavigation.AutoMoveRowFocus = False
        Me.GridView1.OptionsNavigation.UseTabKey = False
        Me.GridView1.OptionsPrint.AutoWidth = False
        Me.GridView1.OptionsPrint.ExpandAllDetails = True
        Me.GridView1.OptionsPrint.PrintFilterInfo = True
        Me.GridView1.OptionsPrint.PrintHorzLines = False
        Me.GridView1.OptionsPrint.PrintVertLines = False
        Me.GridView1.OptionsPrint.UsePrintStyles = True
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowDetailButtons = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupedColumns = True
        Me.GridView1.OptionsView.ShowHorzLines = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.OptionsView.ShowVertLines = False
        Me.GridView1.PreviewFieldName = "Note"
        Me.GridView1.PrintStyles.AddReplace("Row", New DevExpress.Utils.ViewStyle("Row", "GridView", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(959, DevExpress.Utils.StyleOptions), False, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black))
        Me.GridView1.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
        '
        'colID
        '
        Me.colID.Caption = "ID"
        Me.colID.FieldName = "Oid"
        Me.colID.Name = "colID"
        Me.colID.Options = CType(927, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.colID.Width = 150
        '
        'gcDate
        '
        Me.gcDate.Caption = "Date"
        Me.gcDate.DisplayFormat.FormatString = "d"
        Me.gcDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.gcDate.FieldName = "Date"
        Me.gcDate.Name = "gcDate"
        Me.gcDate.Options = CType(927, DevExpress.XtraGrid.Columns.ColumnOptions)
        '
        'colTime
        '
        Me.colTime.Caption = "Time"
        Me.colTime.DisplayFormat.FormatString = "t"
        Me.colTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colTime.FieldName = "Time"
        Me.colTime.Name = "colTime"
        Me.colTime.Options = CType(1023, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.colTime.SortIndex = 0
        Me.colTime.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Me.colTime.StyleName = "(none)"
        Me.colTime.SummaryItem.DisplayFormat = "Total: {0}"
        Me.colTime.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        Me.colTime.VisibleIndex = 0
        '
        'gcStatus
        '
        Me.gcStatus.Caption = "Status"
        Me.gcStatus.ColumnEdit = Me.RepositoryItemComboBox1
        Me.gcStatus.FieldName = "Status!"
        Me.gcStatus.Name = "gcStatus"
        Me.gcStatus.VisibleIndex = 4
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AllowFocused = False
        Me.RepositoryItemComboBox1.AutoComplete = False
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.CycleOnDblClick = False
        Me.RepositoryItemComboBox1.DropDownRows = 11
        Me.RepositoryItemComboBox1.HideSelection = False
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        Me.RepositoryItemComboBox1.PopupSizeable = True
        Me.RepositoryItemComboBox1.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick
        Me.RepositoryItemComboBox1.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.None, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.RepositoryItemComboBox1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'colGuest
        '
        Me.colGuest.Caption = "Guest"
        Me.colGuest.FieldName = "GuestString"
        Me.colGuest.Name = "colGuest"
        Me.colGuest.Options = CType(959, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.colGuest.VisibleIndex = 1
        Me.colGuest.Width = 150
        '
        'colSize
        '
        Me.colSize.Caption = "Size"
        Me.colSize.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colSize.FieldName = "Size"
        Me.colSize.Name = "colSize"
        Me.colSize.Options = CType(1023, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.colSize.SummaryItem.DisplayFormat = "Guests: {0}"
        Me.colSize.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
        Me.colSize.VisibleIndex = 2
        Me.colSize.Width = 65
        '
        'gcLocation
        '
        Me.gcLocation.Caption = "Location"
        Me.gcLocation.FieldName = "LocationString"
        Me.gcLocation.Name = "gcLocation"
        Me.gcLocation.Options = CType(927, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.gcLocation.Width = 100
        '
        'gcOutlet
        '
        Me.gcOutlet.Caption = "Outlet"
        Me.gcOutlet.FieldName = "OutletString"
        Me.gcOutlet.Name = "gcOutlet"
        Me.gcOutlet.Options = CType(927, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.gcOutlet.Width = 100
        '
        'gcSection
        '
        Me.gcSection.Caption = "Section"
        Me.gcSection.FieldName = "SectionString"
        Me.gcSection.Name = "gcSection"
        Me.gcSection.Options = CType(927, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.gcSection.VisibleIndex = 3
        Me.gcSection.Width = 100
        '
        'colTable
        '
        Me.colTable.Caption = "Tables"
        Me.colTable.FieldName = "TableString"
        Me.colTable.Name = "colTable"
        Me.colTable.Options = CType(991, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.colTable.VisibleIndex = 5
        '
        'colNote
        '
        Me.colNote.Caption = "Notes"
        Me.colNote.FieldName = "Note"
        Me.colNote.Name = "colNote"
        Me.colNote.Options = CType(959, DevExpress.XtraGrid.Columns.ColumnOptions)
        Me.colNote.VisibleIndex = 6
        Me.colNote.Width = 300
        '
        'colCreated
        '
        Me.colCreated.Caption = "Created"
        Me.colCreated.DisplayFormat.FormatString = "d"
        Me.colCreated.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colCreated.FieldName = "Created"
        Me.colCreated.Name = "colCreated"
        Me.colCreated.Options = CType(927, DevExpress.XtraGrid.Columns.ColumnOptions)
        '
        'colTakenBy
        '
        Me.colTakenBy.Caption = "Taken By"
        Me.colTakenBy.FieldName = "TakenBy"
        Me.colTakenBy.Name = "colTakenBy"
        Me.colTakenBy.Width = 100
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Manager = Nothing
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'RepositoryItemDateEdit2
        '
        Me.RepositoryItemDateEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit2.HideSelection = False
        Me.RepositoryItemDateEdit2.Name = "RepositoryItemDateEdit2"
        Me.RepositoryItemDateEdit2.PopupBorderStyle = DevExpress.XtraEditors.Controls.PopupBorderStyles.Simple
        Me.RepositoryItemDateEdit2.ShowClear = False
        '
        'PrintingSystem1
        '
        Me.PrintingSystem1.Links.AddRange(New Object() {Me.PrintableComponentLink1})
        '
        'PrintableComponentLink1
        '
        Me.PrintableComponentLink1.Component = Me.gridBookings
        Me.PrintableComponentLink1.PrintingSystem = Me.PrintingSystem1
        '
        'BookingExplorer
        '
        Me.CausesValidation = False
        Me.Controls.Add(Me.gridBookings)
        Me.Name = "BookingExplorer"
        Me.Size = New System.Drawing.Size(656, 429)
        CType(Me.gridBookings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGuest As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTable As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCreated As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemDateEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents gridBookings As DevExpress.XtraGrid.GridControl
    Friend WithEvents colID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSize As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNote As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcLocation As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcOutlet As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcSection As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PrintingSystem1 As DevExpress.XtraPrinting.PrintingSystem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PrintableComponentLink1 As DevExpress.XtraPrinting.PrintableComponentLink
    Friend WithEvents gcDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents gcStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTakenBy As DevExpress.XtraGrid.Columns.GridColumn

#End Region

End Class
