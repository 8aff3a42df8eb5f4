' Shows each distinct Section value from the Reservations table of a Jet database file in a grid
' and lets the user map it to a section from the repository. The Load handler fills the dataset
' first and then binds the grid, so the order of those steps matters. On OK, every mapping is
' written into the hashtable the caller passed in, keyed by the source section value.
Imports System.Data.OleDb
Imports Pelvanix.Concept.Objects
Imports Pelvanix.Concept.Objects.Mapping

Public Class ImportSectionMapping
    Inherits System.Windows.Forms.Form

    Private Filename As String
    Private dsReservationPro As DataSet
    Private SectionXref As Hashtable

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal filename As String, ByRef SectionXref As Hashtable)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Filename = filename
        Me.SectionXref = SectionXref

    End Sub

#End Region

    Private Sub ImportSectionMapping_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GetReservationProSections()

        ' Binding works only because GetReservationProSections has just filled the dataset.
        Me.gridSectionMapping.DataSource = dsReservationPro.Tables(0)

        ' The combo choices come only from the first outlet of the first location.
        Dim location As Mapping.Location = CType(Repository.LocationCollection.Object(0), Mapping.Location)
        Dim outlet As Mapping.Outlet = CType(location.OutletCollection.Object(0), Mapping.Outlet)
        Dim sec As Mapping.Section

        For Each sec In outlet.SectionCollection
            Me.RepositoryItemComboBox1.Items.Add(sec)
        Next

    End Sub

    Private Sub GetReservationProSections()
        Dim myConn As OleDbConnection = Nothing
        Try
            dsReservationPro = New DataSet()

            myConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Me.Filename & ";")
            myConn.Open()

            Dim da As New OleDbDataAdapter("SELECT DISTINCT [Section] From [Reservations];", myConn)
            da.Fill(dsReservationPro, "Reservations")
            ' The added MappedTo column starts as DBNull in every fetched row, so the OK handler
            ' treats it as unmapped until the user picks a section.
            dsReservationPro.Tables(0).Columns.Add("MappedTo", GetType(Mapping.Section))
            myConn.Close()
        Catch ex As Exception
            Throw ex
        Finally
            If Not myConn Is Nothing Then myConn.Close()
        End Try

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim row As DataRow
        For Each row In dsReservationPro.Tables(0).Rows
            If row("MappedTo") Is Nothing OrElse row("MappedTo") Is DBNull.Value Then
                MsgBox("All sections must be mapped to continue with import.")
                Exit Sub
            Else
                ' This writes into the caller's own hashtable. Rows before the first unmapped row
                ' stay written even when OK is refused.
                Me.SectionXref(row("Section")) = row("MappedTo")
            End If
        Next
        DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class
