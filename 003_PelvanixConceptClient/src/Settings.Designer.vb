Partial Class Settings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbLocations As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnOutletRemove As System.Windows.Forms.Button
    Friend WithEvents btnOutletAdd As System.Windows.Forms.Button
    Friend WithEvents btnOutletProperties As System.Windows.Forms.Button
    Friend WithEvents btnLocationRemove As System.Windows.Forms.Button
    Friend WithEvents btnLocationAdd As System.Windows.Forms.Button
    Friend WithEvents btnLocationProperties As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSectionRemove As System.Windows.Forms.Button
    Friend WithEvents btnSectionAdd As System.Windows.Forms.Button
    Friend WithEvents btnSectionProperties As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbOutlets As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lvOutlets As System.Windows.Forms.ListView
    Friend WithEvents lvLocations As System.Windows.Forms.ListView
    Friend WithEvents lvSections As System.Windows.Forms.ListView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbLocations_Section As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents tabOutlets As System.Windows.Forms.TabPage
    Friend WithEvents tabLocations As System.Windows.Forms.TabPage
    Friend WithEvents tabSections As System.Windows.Forms.TabPage
    Friend WithEvents tabUserFields As System.Windows.Forms.TabPage
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtUserField1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserField4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserField3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserField2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtReservationUserField2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtReservationUserField1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabLocations = New System.Windows.Forms.TabPage
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnLocationRemove = New System.Windows.Forms.Button
        Me.btnLocationAdd = New System.Windows.Forms.Button
        Me.btnLocationProperties = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.lvLocations = New System.Windows.Forms.ListView
        Me.tabOutlets = New System.Windows.Forms.TabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnOutletRemove = New System.Windows.Forms.Button
        Me.btnOutletAdd = New System.Windows.Forms.Button
        Me.btnOutletProperties = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lvOutlets = New System.Windows.Forms.ListView
        Me.cmbLocations = New DevExpress.XtraEditors.ComboBoxEdit
        Me.tabSections = New System.Windows.Forms.TabPage
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbLocations_Section = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnSectionRemove = New System.Windows.Forms.Button
        Me.btnSectionAdd = New System.Windows.Forms.Button
        Me.btnSectionProperties = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lvSections = New System.Windows.Forms.ListView
        Me.cmbOutlets = New DevExpress.XtraEditors.ComboBoxEdit
        Me.tabUserFields = New System.Windows.Forms.TabPage
        Me.txtReservationUserField2 = New DevExpress.XtraEditors.TextEdit
        Me.txtReservationUserField1 = New DevExpress.XtraEditors.TextEdit
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtUserField2 = New DevExpress.XtraEditors.TextEdit
        Me.txtUserField3 = New DevExpress.XtraEditors.TextEdit
        Me.txtUserField4 = New DevExpress.XtraEditors.TextEdit
        Me.txtUserField1 = New DevExpress.XtraEditors.TextEdit
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tabLocations.SuspendLayout()
        Me.tabOutlets.SuspendLayout()
        CType(Me.cmbLocations.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSections.SuspendLayout()
        CType(Me.cmbLocations_Section.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOutlets.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUserFields.SuspendLayout()
        CType(Me.txtReservationUserField2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReservationUserField1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserField2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserField3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserField4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserField1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabLocations)
        Me.TabControl1.Controls.Add(Me.tabOutlets)
        Me.TabControl1.Controls.Add(Me.tabSections)
        Me.TabControl1.Controls.Add(Me.tabUserFields)
        Me.TabControl1.Location = New System.Drawing.Point(5, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(515, 336)
        Me.TabControl1.TabIndex = 1
        '
        'tabLocations
        '
        Me.tabLocations.Controls.Add(Me.Label6)
        Me.tabLocations.Controls.Add(Me.Label9)
        Me.tabLocations.Controls.Add(Me.btnLocationRemove)
        Me.tabLocations.Controls.Add(Me.btnLocationAdd)
        Me.tabLocations.Controls.Add(Me.btnLocationProperties)
        Me.tabLocations.Controls.Add(Me.Label5)
        Me.tabLocations.Controls.Add(Me.lvLocations)
        Me.tabLocations.Location = New System.Drawing.Point(4, 22)
        Me.tabLocations.Name = "tabLocations"
        Me.tabLocations.Size = New System.Drawing.Size(507, 310)
        Me.tabLocations.TabIndex = 1
        Me.tabLocations.Text = "Locations"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(17, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(437, 43)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Example: A hotel chain that has several hotels nationwide, with some hotels havin" & _
            "g more than one outlet would use Locations to differenciate between individual " & _
            "hotel locations."
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(17, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(437, 32)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "Locations are usually large scale operations containing multiple outlet clusters " & _
            "located in different physical locations. Locations contain outlets."
        '
        'btnLocationRemove
        '
        Me.btnLocationRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLocationRemove.Enabled = False
        Me.btnLocationRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLocationRemove.Location = New System.Drawing.Point(408, 149)
        Me.btnLocationRemove.Name = "btnLocationRemove"
        Me.btnLocationRemove.Size = New System.Drawing.Size(88, 24)
        Me.btnLocationRemove.TabIndex = 2
        Me.btnLocationRemove.Text = "&Remove"
        '
        'btnLocationAdd
        '
        Me.btnLocationAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLocationAdd.Enabled = False
        Me.btnLocationAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLocationAdd.Location = New System.Drawing.Point(408, 121)
        Me.btnLocationAdd.Name = "btnLocationAdd"
        Me.btnLocationAdd.Size = New System.Drawing.Size(88, 24)
        Me.btnLocationAdd.TabIndex = 1
        Me.btnLocationAdd.Text = "&Add"
        Me.ToolTip1.SetToolTip(Me.btnLocationAdd, "Please upgrade to the Enterprise version to add Locations.")
        '
        'btnLocationProperties
        '
        Me.btnLocationProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLocationProperties.Enabled = False
        Me.btnLocationProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLocationProperties.Location = New System.Drawing.Point(408, 197)
        Me.btnLocationProperties.Name = "btnLocationProperties"
        Me.btnLocationProperties.Size = New System.Drawing.Size(88, 24)
        Me.btnLocationProperties.TabIndex = 3
        Me.btnLocationProperties.Text = "&Properties"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(17, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Locations"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvLocations
        '
        Me.lvLocations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvLocations.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvLocations.HideSelection = False
        Me.lvLocations.Location = New System.Drawing.Point(17, 121)
        Me.lvLocations.MultiSelect = False
        Me.lvLocations.Name = "lvLocations"
        Me.lvLocations.Size = New System.Drawing.Size(375, 177)
        Me.lvLocations.TabIndex = 0
        Me.lvLocations.View = System.Windows.Forms.View.List
        '
        'tabOutlets
        '
        Me.tabOutlets.Controls.Add(Me.Label7)
        Me.tabOutlets.Controls.Add(Me.Label8)
        Me.tabOutlets.Controls.Add(Me.btnOutletRemove)
        Me.tabOutlets.Controls.Add(Me.btnOutletAdd)
        Me.tabOutlets.Controls.Add(Me.btnOutletProperties)
        Me.tabOutlets.Controls.Add(Me.Label3)
        Me.tabOutlets.Controls.Add(Me.Label4)
        Me.tabOutlets.Controls.Add(Me.lvOutlets)
        Me.tabOutlets.Controls.Add(Me.cmbLocations)
        Me.tabOutlets.Location = New System.Drawing.Point(4, 22)
        Me.tabOutlets.Name = "tabOutlets"
        Me.tabOutlets.Size = New System.Drawing.Size(507, 310)
        Me.tabOutlets.TabIndex = 2
        Me.tabOutlets.Text = "Outlets"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(17, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(471, 28)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Example: A All-Inclusive Resort would use Outlets to differenciate between their " & _
            "cafe, lounge, 5-star restaurant and nightclub."
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(17, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(471, 27)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Outlets are usually seperate establishments within the same physical location. Ou" & _
            "tlets contain sections."
        '
        'btnOutletRemove
        '
        Me.btnOutletRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutletRemove.Enabled = False
        Me.btnOutletRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOutletRemove.Location = New System.Drawing.Point(408, 197)
        Me.btnOutletRemove.Name = "btnOutletRemove"
        Me.btnOutletRemove.Size = New System.Drawing.Size(88, 24)
        Me.btnOutletRemove.TabIndex = 3
        Me.btnOutletRemove.Text = "&Remove"
        '
        'btnOutletAdd
        '
        Me.btnOutletAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutletAdd.Enabled = False
        Me.btnOutletAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOutletAdd.Location = New System.Drawing.Point(408, 167)
        Me.btnOutletAdd.Name = "btnOutletAdd"
        Me.btnOutletAdd.Size = New System.Drawing.Size(88, 24)
        Me.btnOutletAdd.TabIndex = 2
        Me.btnOutletAdd.Text = "&Add"
        '
        'btnOutletProperties
        '
        Me.btnOutletProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutletProperties.Enabled = False
        Me.btnOutletProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOutletProperties.Location = New System.Drawing.Point(408, 241)
        Me.btnOutletProperties.Name = "btnOutletProperties"
        Me.btnOutletProperties.Size = New System.Drawing.Size(88, 24)
        Me.btnOutletProperties.TabIndex = 4
        Me.btnOutletProperties.Text = "&Properties"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(17, 150)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Outlets"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(17, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Select Location"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvOutlets
        '
        Me.lvOutlets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvOutlets.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvOutlets.HideSelection = False
        Me.lvOutlets.Location = New System.Drawing.Point(17, 167)
        Me.lvOutlets.MultiSelect = False
        Me.lvOutlets.Name = "lvOutlets"
        Me.lvOutlets.Size = New System.Drawing.Size(375, 132)
        Me.lvOutlets.TabIndex = 1
        Me.lvOutlets.View = System.Windows.Forms.View.List
        '
        'cmbLocations
        '
        Me.cmbLocations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbLocations.Location = New System.Drawing.Point(17, 121)
        Me.cmbLocations.Name = "cmbLocations"
        Me.cmbLocations.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbLocations.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbLocations.Size = New System.Drawing.Size(375, 19)
        Me.cmbLocations.TabIndex = 0
        '
        'tabSections
        '
        Me.tabSections.Controls.Add(Me.Label12)
        Me.tabSections.Controls.Add(Me.cmbLocations_Section)
        Me.tabSections.Controls.Add(Me.Label1)
        Me.tabSections.Controls.Add(Me.Label2)
        Me.tabSections.Controls.Add(Me.btnSectionRemove)
        Me.tabSections.Controls.Add(Me.btnSectionAdd)
        Me.tabSections.Controls.Add(Me.btnSectionProperties)
        Me.tabSections.Controls.Add(Me.Label10)
        Me.tabSections.Controls.Add(Me.Label11)
        Me.tabSections.Controls.Add(Me.lvSections)
        Me.tabSections.Controls.Add(Me.cmbOutlets)
        Me.tabSections.Location = New System.Drawing.Point(4, 22)
        Me.tabSections.Name = "tabSections"
        Me.tabSections.Size = New System.Drawing.Size(507, 310)
        Me.tabSections.TabIndex = 3
        Me.tabSections.Text = "Sections"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(17, 104)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 16)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "Select Location"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLocations_Section
        '
        Me.cmbLocations_Section.Location = New System.Drawing.Point(17, 120)
        Me.cmbLocations_Section.Name = "cmbLocations_Section"
        Me.cmbLocations_Section.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbLocations_Section.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbLocations_Section.Size = New System.Drawing.Size(175, 19)
        Me.cmbLocations_Section.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(17, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(471, 28)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Example: A roadhouse-style diner could use Sections to differenciate between Patio" & _
            ", Lounge, Dining Room 1 and Dining Room 2."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(17, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(471, 27)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Sections usually divide a particular outlet into logical areas. Reservations are " & _
            "directly booked into sections."
        '
        'btnSectionRemove
        '
        Me.btnSectionRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSectionRemove.Enabled = False
        Me.btnSectionRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSectionRemove.Location = New System.Drawing.Point(408, 197)
        Me.btnSectionRemove.Name = "btnSectionRemove"
        Me.btnSectionRemove.Size = New System.Drawing.Size(88, 24)
        Me.btnSectionRemove.TabIndex = 4
        Me.btnSectionRemove.Text = "&Remove"
        '
        'btnSectionAdd
        '
        Me.btnSectionAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSectionAdd.Enabled = False
        Me.btnSectionAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSectionAdd.Location = New System.Drawing.Point(408, 167)
        Me.btnSectionAdd.Name = "btnSectionAdd"
        Me.btnSectionAdd.Size = New System.Drawing.Size(88, 24)
        Me.btnSectionAdd.TabIndex = 3
        Me.btnSectionAdd.Text = "&Add"
        '
        'btnSectionProperties
        '
        Me.btnSectionProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSectionProperties.Enabled = False
        Me.btnSectionProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSectionProperties.Location = New System.Drawing.Point(408, 241)
        Me.btnSectionProperties.Name = "btnSectionProperties"
        Me.btnSectionProperties.Size = New System.Drawing.Size(88, 24)
        Me.btnSectionProperties.TabIndex = 5
        Me.btnSectionProperties.Text = "&Properties"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(17, 150)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 16)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "Sections"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(217, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 16)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "Select Outlet"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvSections
        '
        Me.lvSections.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvSections.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvSections.HideSelection = False
        Me.lvSections.Location = New System.Drawing.Point(17, 167)
        Me.lvSections.MultiSelect = False
        Me.lvSections.Name = "lvSections"
        Me.lvSections.Size = New System.Drawing.Size(375, 132)
        Me.lvSections.TabIndex = 2
        Me.lvSections.View = System.Windows.Forms.View.List
        '
        'cmbOutlets
        '
        Me.cmbOutlets.Location = New System.Drawing.Point(217, 121)
        Me.cmbOutlets.Name = "cmbOutlets"
        Me.cmbOutlets.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOutlets.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbOutlets.Size = New System.Drawing.Size(175, 19)
        Me.cmbOutlets.TabIndex = 1
        '
        'tabUserFields
        '
        Me.tabUserFields.Controls.Add(Me.txtReservationUserField2)
        Me.tabUserFields.Controls.Add(Me.txtReservationUserField1)
        Me.tabUserFields.Controls.Add(Me.Label17)
        Me.tabUserFields.Controls.Add(Me.Label18)
        Me.tabUserFields.Controls.Add(Me.Label19)
        Me.tabUserFields.Controls.Add(Me.Label20)
        Me.tabUserFields.Controls.Add(Me.txtUserField2)
        Me.tabUserFields.Controls.Add(Me.txtUserField3)
        Me.tabUserFields.Controls.Add(Me.txtUserField4)
        Me.tabUserFields.Controls.Add(Me.txtUserField1)
        Me.tabUserFields.Controls.Add(Me.Label15)
        Me.tabUserFields.Controls.Add(Me.Label14)
        Me.tabUserFields.Controls.Add(Me.Label13)
        Me.tabUserFields.Controls.Add(Me.Label16)
        Me.tabUserFields.Controls.Add(Me.Label33)
        Me.tabUserFields.Controls.Add(Me.Label34)
        Me.tabUserFields.Location = New System.Drawing.Point(4, 22)
        Me.tabUserFields.Name = "tabUserFields"
        Me.tabUserFields.Size = New System.Drawing.Size(507, 310)
        Me.tabUserFields.TabIndex = 4
        Me.tabUserFields.Text = "User Fields"
        '
        'txtReservationUserField2
        '
        Me.txtReservationUserField2.Location = New System.Drawing.Point(96, 229)
        Me.txtReservationUserField2.Name = "txtReservationUserField2"
        Me.txtReservationUserField2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtReservationUserField2.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtReservationUserField2.Size = New System.Drawing.Size(240, 19)
        Me.txtReservationUserField2.TabIndex = 5
        '
        'txtReservationUserField1
        '
        Me.txtReservationUserField1.Location = New System.Drawing.Point(96, 207)
        Me.txtReservationUserField1.Name = "txtReservationUserField1"
        Me.txtReservationUserField1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtReservationUserField1.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtReservationUserField1.Size = New System.Drawing.Size(240, 19)
        Me.txtReservationUserField1.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(28, 230)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(76, 16)
        Me.Label17.TabIndex = 544
        Me.Label17.Text = "User Field 2:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(28, 208)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(76, 16)
        Me.Label18.TabIndex = 543
        Me.Label18.Text = "User Field 1:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label19.Location = New System.Drawing.Point(24, 172)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 16)
        Me.Label19.TabIndex = 541
        Me.Label19.Text = "Reservations"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label20.Location = New System.Drawing.Point(16, 180)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(300, 1)
        Me.Label20.TabIndex = 542
        '
        'txtUserField2
        '
        Me.txtUserField2.Location = New System.Drawing.Point(96, 80)
        Me.txtUserField2.Name = "txtUserField2"
        Me.txtUserField2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtUserField2.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtUserField2.Size = New System.Drawing.Size(240, 19)
        Me.txtUserField2.TabIndex = 1
        '
        'txtUserField3
        '
        Me.txtUserField3.Location = New System.Drawing.Point(96, 103)
        Me.txtUserField3.Name = "txtUserField3"
        Me.txtUserField3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtUserField3.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtUserField3.Size = New System.Drawing.Size(240, 19)
        Me.txtUserField3.TabIndex = 2
        '
        'txtUserField4
        '
        Me.txtUserField4.Location = New System.Drawing.Point(96, 126)
        Me.txtUserField4.Name = "txtUserField4"
        Me.txtUserField4.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtUserField4.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtUserField4.Size = New System.Drawing.Size(240, 19)
        Me.txtUserField4.TabIndex = 3
        '
        'txtUserField1
        '
        Me.txtUserField1.Location = New System.Drawing.Point(96, 58)
        Me.txtUserField1.Name = "txtUserField1"
        Me.txtUserField1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtUserField1.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtUserField1.Size = New System.Drawing.Size(240, 19)
        Me.txtUserField1.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(28, 127)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(76, 16)
        Me.Label15.TabIndex = 536
        Me.Label15.Text = "User Field 4:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(28, 104)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 16)
        Me.Label14.TabIndex = 535
        Me.Label14.Text = "User Field 3:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(28, 81)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(76, 16)
        Me.Label13.TabIndex = 534
        Me.Label13.Text = "User Field 2:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(28, 59)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(76, 16)
        Me.Label16.TabIndex = 533
        Me.Label16.Text = "User Field 1:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label33.Location = New System.Drawing.Point(24, 23)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(80, 16)
        Me.Label33.TabIndex = 531
        Me.Label33.Text = "Guest Profile"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label34.Location = New System.Drawing.Point(16, 31)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(300, 1)
        Me.Label34.TabIndex = 532
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(351, 355)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "&Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(439, 355)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        '
        'Settings
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(528, 390)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Settings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.tabLocations.ResumeLayout(False)
        Me.tabOutlets.ResumeLayout(False)
        CType(Me.cmbLocations.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSections.ResumeLayout(False)
        CType(Me.cmbLocations_Section.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOutlets.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUserFields.ResumeLayout(False)
        CType(Me.txtReservationUserField2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReservationUserField1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserField2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserField3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserField4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserField1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
