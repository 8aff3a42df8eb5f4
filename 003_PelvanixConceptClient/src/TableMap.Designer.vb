Partial Public Class TableMap
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelMap As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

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
        Me.panelMap = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelMap
        '
        Me.panelMap.AllowDrop = True
        Me.panelMap.AutoScroll = True
        Me.panelMap.BackColor = System.Drawing.SystemColors.Control
        Me.panelMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelMap.Name = "panelMap"
        Me.panelMap.Size = New System.Drawing.Size(560, 462)
        Me.panelMap.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 32)
        Me.Panel1.TabIndex = 2
        '
        'TableMap
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 462)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1, Me.panelMap})
        Me.Name = "TableMap"
        Me.Text = "TableMap"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
