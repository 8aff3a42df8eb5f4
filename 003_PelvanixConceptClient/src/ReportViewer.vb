''' <summary>
''' Shows the pages of a report that has been run, one below the other, and prints them.
''' </summary>
Public Class ReportViewer
    Inherits System.Windows.Forms.Form

    Private _report As DataDynamics.ActiveReports.ActiveReport
    Friend WithEvents btnPrint As New Button
    Friend WithEvents pnlPages As New Panel

    Public Sub New()
        MyBase.New()
        btnPrint.Text = "&Print..."
        btnPrint.Dock = DockStyle.Top
        pnlPages.Dock = DockStyle.Fill
        pnlPages.AutoScroll = True
        pnlPages.BackColor = SystemColors.AppWorkspace
        Me.Controls.AddRange(New Control() {pnlPages, btnPrint})
        Me.ClientSize = New Size(860, 700)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Report"
    End Sub

    ''' <summary>
    ''' The report whose document is shown; it is run before the viewer is shown.
    ''' </summary>
    Public Property Report() As DataDynamics.ActiveReports.ActiveReport
        Get
            Return _report
        End Get
        Set(ByVal Value As DataDynamics.ActiveReports.ActiveReport)
            _report = Value
        End Set
    End Property

    Private Sub ReportViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim top As Integer = 10
        For Each page As DataDynamics.ActiveReports.Document.Page In _report.Document.Pages
            ' Each page at 96 dots to the inch.
            Dim image As New Bitmap(CInt(page.Width * 96), CInt(page.Height * 96))
            Dim g As Graphics = Graphics.FromImage(image)
            page.Draw(g, New RectangleF(0, 0, image.Width, image.Height))
            g.Dispose()
            Dim box As New PictureBox
            box.Image = image
            box.SetBounds(10, top, image.Width, image.Height)
            pnlPages.Controls.Add(box)
            top += image.Height + 10
        Next
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim dlg As New PrintDialog
        dlg.Document = _report.Document.PrintDocument
        If dlg.ShowDialog(Me) = DialogResult.OK Then dlg.Document.Print()
    End Sub

End Class
