Partial Class LogActivity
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents DateEdit1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cmbStartTime As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbEndTime As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnLog As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtItemsOrdered As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtPointsEarned As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtAmountSpent As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtComments As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTable As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkFollowUpDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents dateFollowUp As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cmbActivityType As DevExpress.XtraEditors.ComboBoxEdit
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DateEdit1 = New DevExpress.XtraEditors.DateEdit
        Me.cmbStartTime = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbEndTime = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnLog = New System.Windows.Forms.Button
        Me.txtItemsOrdered = New DevExpress.XtraEditors.MemoEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPointsEarned = New DevExpress.XtraEditors.TextEdit
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtAmountSpent = New DevExpress.XtraEditors.TextEdit
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtComments = New DevExpress.XtraEditors.MemoEdit
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtServer = New DevExpress.XtraEditors.TextEdit
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTable = New DevExpress.XtraEditors.TextEdit
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbActivityType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label13 = New System.Windows.Forms.Label
        Me.chkFollowUpDate = New DevExpress.XtraEditors.CheckEdit
        Me.dateFollowUp = New DevExpress.XtraEditors.DateEdit
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStartTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEndTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemsOrdered.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPointsEarned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmountSpent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbActivityType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFollowUp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DateEdit1
        '
        Me.DateEdit1.EditValue = New Date(2003, 1, 22, 0, 0, 0, 0)
        Me.DateEdit1.Location = New System.Drawing.Point(104, 71)
        Me.DateEdit1.Name = "DateEdit1"
        Me.DateEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Properties.ShowClear = False
        Me.DateEdit1.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.DateEdit1.Size = New System.Drawing.Size(168, 19)
        Me.DateEdit1.TabIndex = 1
        '
        'cmbStartTime
        '
        Me.cmbStartTime.Location = New System.Drawing.Point(104, 95)
        Me.cmbStartTime.Name = "cmbStartTime"
        Me.cmbStartTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStartTime.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.cmbStartTime.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbStartTime.Size = New System.Drawing.Size(124, 19)
        Me.cmbStartTime.TabIndex = 2
        '
        'cmbEndTime
        '
        Me.cmbEndTime.Location = New System.Drawing.Point(104, 119)
        Me.cmbEndTime.Name = "cmbEndTime"
        Me.cmbEndTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbEndTime.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.cmbEndTime.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbEndTime.Size = New System.Drawing.Size(124, 19)
        Me.cmbEndTime.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Date:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Start Time:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 121)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "End Time:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(486, 383)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "&Cancel"
        '
        'btnLog
        '
        Me.btnLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLog.Location = New System.Drawing.Point(397, 383)
        Me.btnLog.Name = "btnLog"
        Me.btnLog.Size = New System.Drawing.Size(75, 25)
        Me.btnLog.TabIndex = 13
        Me.btnLog.Text = "&Log"
        '
        'txtItemsOrdered
        '
        Me.txtItemsOrdered.Location = New System.Drawing.Point(16, 192)
        Me.txtItemsOrdered.Name = "txtItemsOrdered"
        Me.txtItemsOrdered.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtItemsOrdered.Size = New System.Drawing.Size(256, 120)
        Me.txtItemsOrdered.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 344)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 15)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Points Earned:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPointsEarned
        '
        Me.txtPointsEarned.Location = New System.Drawing.Point(148, 342)
        Me.txtPointsEarned.Name = "txtPointsEarned"
        Me.txtPointsEarned.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtPointsEarned.Size = New System.Drawing.Size(124, 19)
        Me.txtPointsEarned.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 321)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Amount Spent:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAmountSpent
        '
        Me.txtAmountSpent.Location = New System.Drawing.Point(148, 319)
        Me.txtAmountSpent.Name = "txtAmountSpent"
        Me.txtAmountSpent.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtAmountSpent.Size = New System.Drawing.Size(124, 19)
        Me.txtAmountSpent.TabIndex = 8
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label33.Location = New System.Drawing.Point(27, 154)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(45, 16)
        Me.Label33.TabIndex = 482
        Me.Label33.Text = "Details"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label34.Location = New System.Drawing.Point(19, 162)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(300, 1)
        Me.Label34.TabIndex = 483
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 15)
        Me.Label6.TabIndex = 484
        Me.Label6.Text = "Items Ordered"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(305, 192)
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtComments.Size = New System.Drawing.Size(254, 168)
        Me.txtComments.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(305, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 15)
        Me.Label7.TabIndex = 486
        Me.Label7.Text = "Comments"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label8.Location = New System.Drawing.Point(27, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 16)
        Me.Label8.TabIndex = 487
        Me.Label8.Text = "Date, Time and Place"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label9.Location = New System.Drawing.Point(19, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(300, 1)
        Me.Label9.TabIndex = 488
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(375, 119)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtServer.Size = New System.Drawing.Size(184, 19)
        Me.txtServer.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(305, 121)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 15)
        Me.Label10.TabIndex = 490
        Me.Label10.Text = "Served by:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTable
        '
        Me.txtTable.Location = New System.Drawing.Point(375, 95)
        Me.txtTable.Name = "txtTable"
        Me.txtTable.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtTable.Size = New System.Drawing.Size(184, 19)
        Me.txtTable.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(305, 97)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 15)
        Me.Label11.TabIndex = 492
        Me.Label11.Text = "Table"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(305, 73)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 15)
        Me.Label12.TabIndex = 494
        Me.Label12.Text = "Location:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbActivityType
        '
        Me.cmbActivityType.EditValue = "Reservation"
        Me.cmbActivityType.Location = New System.Drawing.Point(104, 12)
        Me.cmbActivityType.Name = "cmbActivityType"
        Me.cmbActivityType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbActivityType.Properties.Items.AddRange(New Object() {"Phone Call", "Conversation", "E-mail", "Fax", "Letter", "Meeting", "Visit", "Reservation"})
        Me.cmbActivityType.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.cmbActivityType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbActivityType.Size = New System.Drawing.Size(456, 19)
        Me.cmbActivityType.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(16, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 15)
        Me.Label13.TabIndex = 496
        Me.Label13.Text = "Activity Type:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkFollowUpDate
        '
        Me.chkFollowUpDate.EditValue = False
        Me.chkFollowUpDate.Location = New System.Drawing.Point(24, 384)
        Me.chkFollowUpDate.Name = "chkFollowUpDate"
        Me.chkFollowUpDate.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.chkFollowUpDate.Properties.Caption = " Follow up by"
        Me.chkFollowUpDate.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Control, System.Drawing.SystemColors.WindowText)
        Me.chkFollowUpDate.Size = New System.Drawing.Size(96, 21)
        Me.chkFollowUpDate.TabIndex = 11
        '
        'dateFollowUp
        '
        Me.dateFollowUp.EditValue = New Date(2003, 1, 22, 0, 0, 0, 0)
        Me.dateFollowUp.Location = New System.Drawing.Point(128, 384)
        Me.dateFollowUp.Name = "dateFollowUp"
        Me.dateFollowUp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateFollowUp.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.dateFollowUp.Size = New System.Drawing.Size(144, 19)
        Me.dateFollowUp.TabIndex = 12
        '
        'LogActivity
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(578, 424)
        Me.Controls.Add(Me.dateFollowUp)
        Me.Controls.Add(Me.chkFollowUpDate)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cmbActivityType)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtTable)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPointsEarned)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtItemsOrdered)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtAmountSpent)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnLog)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbEndTime)
        Me.Controls.Add(Me.cmbStartTime)
        Me.Controls.Add(Me.DateEdit1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LogActivity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Log Guest Activity"
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStartTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEndTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemsOrdered.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPointsEarned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmountSpent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbActivityType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFollowUp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
