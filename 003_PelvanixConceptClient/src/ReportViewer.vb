''' <summary>
''' Shows the pages of a report that has been run, with the preview's own Print button.
''' </summary>
Public Class ReportViewer
    Inherits System.Windows.Forms.PrintPreviewDialog

    Private _report As DataDynamics.ActiveReports.ActiveReport

    Public Sub New()
        MyBase.New()
        Me.Text = "Print Preview"
        Me.WindowState = FormWindowState.Maximized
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

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Me.Document = _report.Document.PrintDocument
        MyBase.OnLoad(e)
    End Sub

End Class
