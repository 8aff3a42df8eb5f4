' Persists a seating table with its name, capacity, note, sequence and owning Section, and links
' it to bookings through the BookingTables association shared with Booking.Tables. ToXml and
' FromXml convert the key, name, note and capacity to and from a small Table XML fragment, so
' FromXml can read back what ToXml writes. BookedTables is a second persisted class, and each of
' its rows pairs one booking with one table under its own Guid key.
Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering

#Region " Xml Imports "
Imports System.IO
Imports System.Xml
Imports System.XML.XPath
Imports System.Xml.Serialization
#End Region

Namespace Objects.Mapping
    Public Class Table
        Inherits XPCustomObject

        Private persistentID_ As Guid

        Public Name As String
        Public Capacity As Integer
        Public Note As String
        Public Sequence As Integer

        <Association("SectionTables")> Public Section As Section

#Region "Xpo Overrides"

        <Key(True), Persistent("OID")> _
        Public Property Oid() As Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal value As Guid)
                persistentID_ = value
            End Set
        End Property

#End Region

#Region "Collections"

        <Association("BookingTables", GetType(Objects.Bookings.Booking))> _
        Public ReadOnly Property Bookings() As XPCollection
            Get
                Return GetCollection("Bookings")
            End Get
        End Property

#End Region

#Region "ToString"

        Public Overrides Function ToString() As String
            Return "Table: " & Name
        End Function

#End Region

#Region "Xml"

        ''' <summary>
        ''' Name and Note are written only when non-empty (Nothing counts as empty in VB), while
        ''' Capacity is always written. No XML declaration is emitted, and Flush pushes buffered
        ''' output into the StringWriter before it is read.
        ''' </summary>
        Public Function ToXml() As String
            Dim sw As New StringWriter
            Dim xtw As New XmlTextWriter(sw)

            xtw.Formatting = Formatting.Indented
            xtw.Indentation = 4
            xtw.WriteStartElement("Table")
            With Me
                xtw.WriteElementString("OID", .Oid.ToString)
                If .Name <> String.Empty Then xtw.WriteElementString("Name", .Name)
                If .Note <> String.Empty Then xtw.WriteElementString("Note", .Note)
                xtw.WriteElementString("Capacity", CStr(.Capacity))
            End With
            xtw.WriteEndElement()
            xtw.Flush()

            Return sw.ToString
        End Function

        Public Sub FromXml(ByVal value As String)
            Dim doc As New XmlDocument()
            Dim root As XmlNode
            Dim node As XmlNode

            'Insert of XmlText is mandatory to set xml (via XmlReader, XmlDocument.Load 
            'or XmlDocument.LoadXml to force syntax analysis

            doc.XmlResolver = Nothing
            ' With XmlResolver set to Nothing, external resources that the text refers to are not
            ' fetched; malformed text makes LoadXml throw.
            doc.LoadXml(value)
            root = doc.ChildNodes(0)

            ' Each lookup takes the first matching element anywhere in the document, and a missing
            ' element leaves the current value unchanged.
            node = doc.SelectSingleNode("//OID")
            If Not node Is Nothing Then Me.Oid = New Guid(node.InnerText)
            node = doc.SelectSingleNode("//Name")
            If Not node Is Nothing Then Me.Name = node.InnerText
            node = doc.SelectSingleNode("//Note")
            If Not node Is Nothing Then Me.Note = node.InnerText
            node = doc.SelectSingleNode("//Capacity")
            ' ToInt16 limits Capacity to the range -32768 to 32767; larger text throws
            ' OverflowException before the Integer field is set.
            If Not node Is Nothing Then Me.Capacity = XmlConvert.ToInt16(node.InnerText)

        End Sub
#End Region

    End Class

#Region "TestTable"

    Public Class BookedTables
        Inherits XPCustomObject

        Private persistentID_ As Guid

#Region "Xpo Overrides"

        <Key(True), Persistent("OID")> _
        Public Property Oid() As Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal value As Guid)
                persistentID_ = value
            End Set
        End Property

#End Region

        <Association("BookingTables")> Public Booking As Objects.Bookings.Booking
        <Association("TablesBooking")> Public Table As Table
    End Class

#End Region

End Namespace
