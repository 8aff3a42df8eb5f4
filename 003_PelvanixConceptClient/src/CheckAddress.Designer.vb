<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckAddress
    Inherits System.Windows.Forms.Form

    'Form ovverides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStreet As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtState As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCity As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtZip As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCountry As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents StyleController1 As DevExpress.XtraEditors.StyleController
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtStreet = New DevExpress.XtraEditors.MemoEdit
        Me.txtState = New DevExpress.XtraEditors.TextEdit
        Me.txtCity = New DevExpress.XtraEditors.TextEdit
        Me.txtZip = New DevExpress.XtraEditors.TextEdit
        Me.txtCountry = New DevExpress.XtraEditors.TextEdit
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.StyleController1 = New DevExpress.XtraEditors.StyleController
        CType(Me.txtStreet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label33.Location = New System.Drawing.Point(19, 10)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(101, 16)
        Me.Label33.TabIndex = 465
        Me.Label33.Text = "Address Details"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label34.Location = New System.Drawing.Point(11, 18)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(310, 1)
        Me.Label34.TabIndex = 466
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(11, 171)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 464
        Me.Label5.Text = "Country/Region:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 463
        Me.Label4.Text = "ZIP/Postal Code:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(11, 121)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 462
        Me.Label3.Text = "State/Province:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(11, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 461
        Me.Label2.Text = "City:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 460
        Me.Label1.Text = "Street:"
        '
        'txtStreet
        '
        Me.txtStreet.Location = New System.Drawing.Point(116, 37)
        Me.txtStreet.Name = "txtStreet"
        Me.txtStreet.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseWordWrap Or DevExpress.Utils.StyleOptions.UseVertAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtStreet.Size = New System.Drawing.Size(207, 52)
        Me.txtStreet.StyleController = Me.StyleController1
        Me.txtStreet.TabIndex = 0
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(116, 119)
        Me.txtState.Name = "txtState"
        Me.txtState.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseWordWrap Or DevExpress.Utils.StyleOptions.UseVertAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtState.Size = New System.Drawing.Size(207, 19)
        Me.txtState.StyleController = Me.StyleController1
        Me.txtState.TabIndex = 2
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(116, 94)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseWordWrap Or DevExpress.Utils.StyleOptions.UseVertAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtCity.Size = New System.Drawing.Size(207, 19)
        Me.txtCity.StyleController = Me.StyleController1
        Me.txtCity.TabIndex = 1
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(116, 144)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseWordWrap Or DevExpress.Utils.StyleOptions.UseVertAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtZip.Size = New System.Drawing.Size(207, 19)
        Me.txtZip.StyleController = Me.StyleController1
        Me.txtZip.TabIndex = 3
        '
        'txtCountry
        '
        Me.txtCountry.Location = New System.Drawing.Point(116, 169)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseWordWrap Or DevExpress.Utils.StyleOptions.UseVertAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText)
        Me.txtCountry.Size = New System.Drawing.Size(207, 19)
        Me.txtCountry.StyleController = Me.StyleController1
        Me.txtCountry.TabIndex = 4
        '
        'CheckEdit1
        '
        Me.CheckEdit1.EditValue = True
        Me.CheckEdit1.Location = New System.Drawing.Point(11, 201)
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = " Show this dialog again when address is incomplete or unclear."
        Me.CheckEdit1.Properties.Style = New DevExpress.Utils.ViewStyle("ControlStyle", "BaseEdit", New System.Drawing.Font("Microsoft Sans Serif", 8.0!), "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseWordWrap Or DevExpress.Utils.StyleOptions.UseVertAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Default, Nothing, System.Drawing.SystemColors.Control, System.Drawing.SystemColors.WindowText)
        Me.CheckEdit1.Size = New System.Drawing.Size(389, 19)
        Me.CheckEdit1.TabIndex = 5
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(346, 16)
        Me.btnOk.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseWordWrap Or DevExpress.Utils.StyleOptions.UseVertAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Control, System.Drawing.SystemColors.ControlText)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "&Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(346, 45)
        Me.btnCancel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.Style = New DevExpress.Utils.ViewStyle("ControlStyle", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", DevExpress.Utils.StyleOptions.StyleEnabled Or DevExpress.Utils.StyleOptions.UseBackColor Or DevExpress.Utils.StyleOptions.UseDrawEndEllipsis Or DevExpress.Utils.StyleOptions.UseDrawFocusRect Or DevExpress.Utils.StyleOptions.UseFont Or DevExpress.Utils.StyleOptions.UseForeColor Or DevExpress.Utils.StyleOptions.UseHorzAlignment Or DevExpress.Utils.StyleOptions.UseImage Or DevExpress.Utils.StyleOptions.UseWordWrap Or DevExpress.Utils.StyleOptions.UseVertAlignment, True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Control, System.Drawing.SystemColors.ControlText)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "&Cancel"
        '
        'StyleController1
        '
        Me.StyleController1.LookAndFeel.UseDefaultLookAndFeel = False
        '
        'CheckAddress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(440, 229)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.CheckEdit1)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.txtZip)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtStreet)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CheckAddress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Check Address"
        CType(Me.txtStreet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
