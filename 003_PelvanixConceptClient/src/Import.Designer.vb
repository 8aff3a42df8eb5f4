Partial Class Import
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFilename As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnFileDialog As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtFilename = New DevExpress.XtraEditors.TextEdit
        Me.lblStatus = New System.Windows.Forms.Label
        Me.ProgressBar1 = New DevExpress.XtraEditors.ProgressBarControl
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnFileDialog = New DevExpress.XtraEditors.SimpleButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnImport = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.txtFilename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProgressBar1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(298, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Welcome to the ReservationPro Upgrade Wizard !"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(35, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(426, 40)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "This wizard will read and convert all of your existing Pelvanix ReservationPro g" & _
        "uest and reservation data into Concept. You will need to restart Concept after t" & _
        "he wizard has completed to see all of the changes."
        '
        'txtFilename
        '
        Me.txtFilename.Location = New System.Drawing.Point(35, 236)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.txtFilename.Size = New System.Drawing.Size(397, 21)
        Me.txtFilename.TabIndex = 2
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(35, 220)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(397, 16)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "ReservationPro Database:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(35, 236)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.ProgressBar1.Properties.Step = 5
        Me.ProgressBar1.Size = New System.Drawing.Size(397, 21)
        Me.ProgressBar1.TabIndex = 10
        Me.ProgressBar1.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(35, 157)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(426, 32)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "NOTE: Depending on your database size and location this process may take a very l" & _
        "ong time. You will not be able to cancel once the import is started."
        '
        'btnFileDialog
        '
        Me.btnFileDialog.Location = New System.Drawing.Point(435, 236)
        Me.btnFileDialog.Name = "btnFileDialog"
        Me.btnFileDialog.Size = New System.Drawing.Size(24, 21)
        Me.btnFileDialog.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", DevExpress.Utils.StyleOptions.StyleEnabled, True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Control, System.Drawing.SystemColors.ControlText)
        Me.btnFileDialog.TabIndex = 12
        Me.btnFileDialog.Text = "..."
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(-1, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(520, 72)
        Me.Label4.TabIndex = 13
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(320, 313)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.TabIndex = 14
        Me.btnImport.Text = "&Import"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(408, 313)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "&Cancel"
        '
        'Import
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(504, 350)
        Me.Controls.Add(Me.btnFileDialog)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Import"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ReservationPro Upgrade Wizard"
        CType(Me.txtFilename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProgressBar1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
