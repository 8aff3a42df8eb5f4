' Defines an ActiveReports booking report and a small record pairing a booking type with a
' visibility flag. The constructor loads the report layout from an embedded resource, then binds
' each section and control to a field. Callers set BookingDate, optionally BookingEndDate, and
' SingleDayView before the report runs. At ReportStart those values fill the header date text,
' stamp the print time and decide whether GroupHeader1 is shown.
Imports Pelvanix.Concept.Objects.Bookings
Imports DataDynamics.ActiveReports.Document

Public Class BookingReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GroupHeader2 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents GroupFooter2 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    Public Sub InitializeReport()
        ' Must run before the lookups below, because the Sections collection and each section's
        ' Controls are filled from this layout. The resource name has to match the embedded
        ' resource exactly.
        Me.LoadLayout(Me.GetType, "Pelvanix.Concept.Client.BookingReport.rpx")

        ' Sections are found by the names given in the layout file, so renaming a section there
        ' also requires changing these keys.
        Me.PageHeader = Me.Sections.Item("PageHeader")
        Me.GroupHeader1 = Me.Sections.Item("GroupHeader1")
        Me.GroupHeader2 = Me.Sections.Item("GroupHeader2")
        Me.Detail = Me.Sections.Item("Detail")
        Me.GroupFooter2 = Me.Sections.Item("GroupFooter2")
        Me.GroupFooter1 = Me.Sections.Item("GroupFooter1")
        Me.PageFooter = Me.Sections.Item("PageFooter")

        ' Controls are bound by their index within each section. Reordering controls in the layout
        ' silently rebinds these fields, or raises an InvalidCastException when the types no
        ' longer match.
        Label1 = Me.PageHeader.Controls.Item(0)
        lblDate = Me.PageHeader.Controls.Item(1)
        TextBox23 = Me.PageHeader.Controls.Item(2)
        txtPageNumber = Me.PageHeader.Controls.Item(3)
        TextBox24 = Me.PageHeader.Controls.Item(4)
        txtPageCount = Me.PageHeader.Controls.Item(5)
        Label3 = Me.PageHeader.Controls.Item(6)
        Label4 = Me.PageHeader.Controls.Item(7)
        Label5 = Me.PageHeader.Controls.Item(8)
        Label6 = Me.PageHeader.Controls.Item(9)
        Label7 = Me.PageHeader.Controls.Item(10)
        Label8 = Me.PageHeader.Controls.Item(11)
        Line1 = Me.PageHeader.Controls.Item(12)
        Picture1 = Me.PageHeader.Controls.Item(13)
        Label10 = Me.PageHeader.Controls.Item(14)
        TextBox25 = Me.GroupHeader1.Controls.Item(0)
        TextBox1 = Me.GroupHeader2.Controls.Item(0)
        Label2 = Me.GroupHeader2.Controls.Item(1)
        txtGuest = Me.Detail.Controls.Item(0)
        Time = Me.Detail.Controls.Item(1)
        txtTables = Me.Detail.Controls.Item(2)
        txtNote = Me.Detail.Controls.Item(3)
        txtCovers = Me.Detail.Controls.Item(4)
        txtTelephone = Me.Detail.Controls.Item(5)
        txtStatus = Me.Detail.Controls.Item(6)
        TextBox26 = Me.GroupFooter1.Controls.Item(0)
        Label9 = Me.GroupFooter1.Controls.Item(1)
        lblPrintedOn = Me.PageFooter.Controls.Item(0)
    End Sub
    Public Sub New()
        ' The layout is loaded here, so the public fields set after construction only take effect
        ' when ReportStart reads them.
        InitializeReport()
    End Sub

    ''' <summary>
    ''' Read only in ReportStart, so it must be assigned before the report runs.
    ''' </summary>
    Public BookingDate As Date
    ''' <summary>
    ''' If this is left at the Date default, the header shows BookingDate alone rather than a range.
    ''' </summary>
    Public BookingEndDate As Date
    Private Label1 As DataDynamics.ActiveReports.Label
    Private lblDate As DataDynamics.ActiveReports.Label
    Private TextBox23 As DataDynamics.ActiveReports.TextBox
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox
    Private TextBox24 As DataDynamics.ActiveReports.TextBox
    Private txtPageCount As DataDynamics.ActiveReports.TextBox
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Label8 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Picture1 As DataDynamics.ActiveReports.Picture
    Private Label10 As DataDynamics.ActiveReports.Label
    Private TextBox25 As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Label2 As DataDynamics.ActiveReports.Label
    Private txtGuest As DataDynamics.ActiveReports.TextBox
    Private Time As DataDynamics.ActiveReports.TextBox
    Private txtTables As DataDynamics.ActiveReports.TextBox
    Private txtNote As DataDynamics.ActiveReports.TextBox
    Private txtCovers As DataDynamics.ActiveReports.TextBox
    Private txtTelephone As DataDynamics.ActiveReports.TextBox
    Private txtStatus As DataDynamics.ActiveReports.TextBox
    Private TextBox26 As DataDynamics.ActiveReports.TextBox
    Private Label9 As DataDynamics.ActiveReports.Label
    Private lblPrintedOn As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' When True, the GroupHeader1 section is hidden at report start.
    ''' </summary>
    Public SingleDayView As Boolean

    Private Sub BookingReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ' Comparing a Date with Nothing compares it with the Date default value, so an unassigned
        ' end date picks the single-date branch. The format pattern gives the full weekday, the
        ' full month name, a two-digit day and a four-digit year in the current culture.
        If BookingEndDate = Nothing Then
            Me.lblDate.Text = Me.BookingDate.ToString("dddd MMMM dd, yyyy")
        Else
            Me.lblDate.Text = Me.BookingDate.ToString("dddd MMMM dd, yyyy") & " to " & Me.BookingEndDate.ToString("dddd MMMM dd, yyyy")
        End If
        ' The timestamp is taken once at report start in the current culture's general format, so
        ' every page shows the same value.
        Me.lblPrintedOn.Text = "Printed on: " & Now.ToString
        ' Looks the section up by name rather than through the GroupHeader1 field; both refer to
        ' the same section once InitializeReport has run.
        If SingleDayView Then Me.Sections("GroupHeader1").Visible = False
    End Sub

End Class

''' <summary>
''' Pairs a booking type with a Visible flag; declared Friend, so it is only reachable inside this
''' assembly.
''' </summary>
Friend Class BookingTypeVisibleObject
    Public BookingType As Concept.Objects.Bookings.Booking.BookingType
    Public Visible As Boolean
End Class
