Partial Class ErrorForm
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnShowDetail As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
    Friend WithEvents txtErrorFull As DevExpress.XtraEditors.MemoEdit
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnShowDetail = New System.Windows.Forms.Button
        Me.txtErrorFull = New DevExpress.XtraEditors.MemoEdit
        Me.lblErrorMessage = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        CType(Me.txtErrorFull.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnShowDetail
        '
        Me.btnShowDetail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnShowDetail.Location = New System.Drawing.Point(352, 90)
        Me.btnShowDetail.Name = "btnShowDetail"
        Me.btnShowDetail.Size = New System.Drawing.Size(80, 23)
        Me.btnShowDetail.TabIndex = 0
        Me.btnShowDetail.Text = "Show Details"
        '
        'txtErrorFull
        '
        Me.txtErrorFull.Location = New System.Drawing.Point(8, 125)
        Me.txtErrorFull.Name = "txtErrorFull"
        Me.txtErrorFull.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.txtErrorFull.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleMergeAll, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Control, System.Drawing.SystemColors.WindowText)
        Me.txtErrorFull.Size = New System.Drawing.Size(424, 144)
        Me.txtErrorFull.TabIndex = 1
        Me.txtErrorFull.Text = "txtErrorFull"
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.Location = New System.Drawing.Point(8, 12)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(424, 60)
        Me.lblErrorMessage.TabIndex = 2
        Me.lblErrorMessage.Text = "lblErrorMessage"
        '
        'CheckBox1
        '
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox1.Location = New System.Drawing.Point(10, 88)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(328, 24)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Email this error report to Pelvanix Software for analysis."
        Me.CheckBox1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'ErrorForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(440, 120)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox1, Me.lblErrorMessage, Me.txtErrorFull, Me.btnShowDetail})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ErrorForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pelvanix Concept Error"
        CType(Me.txtErrorFull.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
