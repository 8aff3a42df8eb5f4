' Defines two XPO persistent schedule types that expose opening and closing times through
' ISchedule. HolidaySchedule is tied to one calendar date, and RegularSchedule carries a sequence
' number and an enabled flag instead. Each type writes itself to a small Schedule XML fragment and
' reads one back. ScheduleXml.Read walks an owner node's RegularSchedule and HolidaySchedule
' groups, builds one object per Schedule element through FromXml and adds it to the caller's
' collections. Option Strict Off is what lets Booleans and Integers be written as element text,
' and lets element text be assigned straight back to those fields.
Option Strict Off
Imports DevExpress.Xpo
Imports System.Xml
Imports System.IO

Namespace Objects.Mapping

    ''' <summary>
    ''' A schedule entry for one calendar day, linked through XPO associations to a Section and an
    ''' Outlet.
    ''' </summary>
    Public Class HolidaySchedule
        Inherits XPCustomObject
        Implements ISchedule

        ''' <summary>
        ''' Backing field for the Oid key. FromXml overwrites it, so an imported object keeps the
        ''' identifier it was exported with.
        ''' </summary>
        Private persistentID_ As Guid
        Public Name As String

        '-----------------------------------------------------------------
        ' Make the Key property persistent by applying the PersistentAttribute
        ' to a property definition.
        '-----------------------------------------------------------------
        <KeyAttribute(AutoGenerate:=True), PersistentAttribute("OID")> _
        Public Property Oid() As Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal value As Guid)
                persistentID_ = value
            End Set
        End Property

        ''' <summary>
        ''' Only year, month and day survive ToXml and FromXml; any time of day on this value is
        ''' dropped on export.
        ''' </summary>
        Public [Date] As DateTime = Nothing
        Private _IsOpen As Boolean

        Public Property IsOpen() As Boolean Implements ISchedule.IsOpen
            Get
                Return Me._IsOpen
            End Get
            Set(ByVal Value As Boolean)
                Me._IsOpen = Value
            End Set
        End Property
        Private _OpeningTime As DateTime
        Public Property OpeningTime() As System.DateTime Implements ISchedule.OpeningTime
            Get
                Return Me._OpeningTime
            End Get
            Set(ByVal Value As Date)
                Me._OpeningTime = Value
            End Set
        End Property
        Private _ClosingTime As DateTime
        Public Property ClosingTime() As System.DateTime Implements ISchedule.ClosingTime
            Get
                Return Me._ClosingTime
            End Get
            Set(ByVal Value As Date)
                Me._ClosingTime = Value
            End Set
        End Property

        ''' <summary>
        ''' SizeAttribute.Unlimited makes XPO store Note without a length limit.
        ''' </summary>
        <SizeAttribute(SizeAttribute.Unlimited)> _
        Public Note As String

        ''' <summary>
        ''' XPO pairs each reference with the collection side declared under the same association
        ''' name. ToXml writes neither link, and FromXml never sets them.
        ''' </summary>
        <AssociationAttribute("SectionHolidaySchedule")> _
        Public Section As Section
        <AssociationAttribute("OutletHolidaySchedule")> _
        Public Outlet As Outlet

        ''' <summary>
        ''' Builds one indented Schedule element, four spaces per level, in memory. With no
        ''' WriteStartDocument call there is no XML declaration, so the text can sit inside a larger
        ''' document.
        ''' </summary>
        Public Function ToXml() As String
            Dim sw As New StringWriter
            Dim xtw As New XmlTextWriter(sw)
            xtw.Formatting = Formatting.Indented
            xtw.Indentation = 4
            xtw.WriteStartElement("Schedule")
            With Me
                xtw.WriteElementString("OID", .Oid.ToString)
                ' VB string comparison treats Nothing as equal to String.Empty, so an unset Name
                ' or Note is left out rather than written as an empty element, and FromXml then
                ' leaves that field as it was.
                If .Name <> String.Empty Then
                    xtw.WriteElementString("Name", .Name)
                End If
                If .Note <> String.Empty Then
                    xtw.WriteElementString("Note", .Note)
                End If
                ' IsOpen is converted implicitly to the text True or False, which FromXml converts
                ' back the same way.
                xtw.WriteElementString("IsOpen", .IsOpen)
                ' Only the culture's short time is written, so the date part is lost. Where that
                ' pattern is HH:mm, 09:30:45 becomes 09:30, and Date.Parse in FromXml puts it back
                ' on the current date.
                xtw.WriteElementString("OpeningTime", .OpeningTime.ToShortTimeString)
                xtw.WriteElementString("ClosingTime", .ClosingTime.ToShortTimeString)
                xtw.WriteElementString("Date", XmlConvert.ToString(.Date, "yyyy-MM-dd"))
            End With
            xtw.WriteEndElement()
            xtw.Flush()
            Return sw.ToString
        End Function

        ''' <summary>
        ''' Reads back what ToXml writes; elements that are missing keep their current values.
        ''' </summary>
        Public Sub FromXml(ByVal value As String)
            Dim doc As New XmlDocument
            ' Keeps the document from fetching external resources such as a DTD while loading.
            doc.XmlResolver = Nothing
            doc.LoadXml(value)
            ' Only the root's direct children are read, whatever the root is called. Unknown
            ' element names fall through the Select Case, and a repeated element leaves its last
            ' value.
            For Each node As XmlNode In doc.DocumentElement.ChildNodes
                Select Case node.Name
                    ' New Guid, Date.Parse and XmlConvert throw on malformed text, and fields
                    ' handled earlier in the loop stay changed.
                    Case "OID" : Me.Oid = New Guid(node.InnerText)
                    Case "Name" : Me.Name = node.InnerText
                    Case "Note" : Me.Note = node.InnerText
                    ' Option Strict Off converts the text; True or False works, and other text
                    ' throws an InvalidCastException.
                    Case "IsOpen" : Me.IsOpen = node.InnerText
                    Case "OpeningTime" : Me.OpeningTime = Date.Parse(node.InnerText)
                    Case "ClosingTime" : Me.ClosingTime = Date.Parse(node.InnerText)
                    Case "Date" : Me.Date = XmlConvert.ToDateTime(node.InnerText, "yyyy-MM-dd")
                End Select
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Recurring counterpart of HolidaySchedule, created empty by ScheduleXml.Read or filled in one
    ''' step by the parameterised constructor.
    ''' </summary>
    Public Class RegularSchedule
        Inherits XPCustomObject
        Implements ISchedule

        Private persistentID_ As Guid
        Public Name As String
        Public Enabled As Boolean
        '-----------------------------------------------------------------
        ' Make the Key property persistent by applying the PersistentAttribute
        ' to a property definition.
        '-----------------------------------------------------------------
        <PersistentAttribute("OID")> _
        <KeyAttribute(AutoGenerate:=True)> _
        Public Property Oid() As Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal value As Guid)
                persistentID_ = value
            End Set
        End Property

        ''' <summary>
        ''' Leaves every field at its default; ScheduleXml.Read uses it and then fills the object
        ''' through FromXml.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Sets every field except Note and Oid, which keep their defaults until assigned or read
        ''' from XML.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal sequence As Integer, ByVal enabled As Boolean, ByVal isOpen As Boolean, ByVal openingTime As Date, ByVal closingTime As Date, ByVal section As Section, ByVal outlet As Outlet)
            Me.Name = name
            Me.Sequence = sequence
            Me.IsOpen = isOpen
            Me.OpeningTime = openingTime
            Me.ClosingTime = closingTime
            Me.Section = section
            Me.Outlet = outlet
            Me.Enabled = enabled
        End Sub


        Private _IsOpen As Boolean
        Public Property IsOpen() As Boolean Implements ISchedule.IsOpen
            Get
                Return Me._IsOpen
            End Get
            Set(ByVal Value As Boolean)
                Me._IsOpen = Value
            End Set
        End Property

        Private _OpeningTime As DateTime
        Public Property OpeningTime() As System.DateTime Implements ISchedule.OpeningTime
            Get
                Return Me._OpeningTime
            End Get
            Set(ByVal Value As Date)
                Me._OpeningTime = Value
            End Set
        End Property
        Private _ClosingTime As DateTime
        Public Property ClosingTime() As System.DateTime Implements ISchedule.ClosingTime
            Get
                Return Me._ClosingTime
            End Get
            Set(ByVal Value As Date)
                Me._ClosingTime = Value
            End Set
        End Property



        Public Sequence As Integer
        <SizeAttribute(SizeAttribute.Unlimited)> _
        Public Note As String
        <AssociationAttribute("SectionRegularSchedule")> _
        Public Section As Section
        <AssociationAttribute("OutletRegularSchedule")> _
        Public Outlet As Outlet



        ''' <summary>
        ''' Same shape as a HolidaySchedule export, with Sequence and Enabled where it has Date.
        ''' </summary>
        Public Function ToXml() As String
            Dim sw As New StringWriter
            Dim xtw As New XmlTextWriter(sw)
            xtw.Formatting = Formatting.Indented
            xtw.Indentation = 4
            xtw.WriteStartElement("Schedule")
            With Me
                xtw.WriteElementString("OID", .Oid.ToString)
                If .Name <> String.Empty Then
                    xtw.WriteElementString("Name", .Name)
                End If
                If .Note <> String.Empty Then
                    xtw.WriteElementString("Note", .Note)
                End If
                xtw.WriteElementString("IsOpen", .IsOpen)
                xtw.WriteElementString("OpeningTime", .OpeningTime.ToShortTimeString)
                xtw.WriteElementString("ClosingTime", .ClosingTime.ToShortTimeString)
                ' Sequence and Enabled become text through implicit conversion, e.g. 3 and True.
                xtw.WriteElementString("Sequence", .Sequence)
                xtw.WriteElementString("Enabled", .Enabled)
            End With
            xtw.WriteEndElement()
            xtw.Flush()
            Return sw.ToString
        End Function

        ''' <summary>
        ''' Reads back what ToXml writes; elements that are missing keep their current values.
        ''' </summary>
        Public Sub FromXml(ByVal value As String)
            Dim doc As New XmlDocument
            doc.XmlResolver = Nothing
            doc.LoadXml(value)
            For Each node As XmlNode In doc.DocumentElement.ChildNodes
                Select Case node.Name
                    Case "OID" : Me.Oid = New Guid(node.InnerText)
                    Case "Name" : Me.Name = node.InnerText
                    Case "Note" : Me.Note = node.InnerText
                    Case "IsOpen" : Me.IsOpen = node.InnerText
                    Case "OpeningTime" : Me.OpeningTime = Date.Parse(node.InnerText)
                    Case "ClosingTime" : Me.ClosingTime = Date.Parse(node.InnerText)
                    ' Implicit Integer conversion: text such as 3 round-trips, non-numeric text
                    ' throws an InvalidCastException and out-of-range digits throw an
                    ' OverflowException.
                    Case "Sequence" : Me.Sequence = node.InnerText
                    Case "Enabled" : Me.Enabled = node.InnerText
                End Select
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Reads back the weekly and holiday schedules that an outlet's or a section's ToXml writes.
    ''' </summary>
    Friend Module ScheduleXml

        ''' <summary>
        ''' Regular entries are read before holiday ones. Each Schedule element's OuterXml is passed
        ''' to FromXml so that it becomes that call's root, and every element adds a new object,
        ''' even when two share an OID. The relative paths match only Schedule elements under direct
        ''' RegularSchedule or HolidaySchedule children of owner.
        ''' </summary>
        Friend Sub Read(ByVal owner As XmlNode, ByVal regular As XPCollection, ByVal holiday As XPCollection)
            For Each n As XmlNode In owner.SelectNodes("RegularSchedule/Schedule")
                Dim rs As New RegularSchedule()
                rs.FromXml(n.OuterXml)
                regular.Add(rs)
            Next
            For Each n As XmlNode In owner.SelectNodes("HolidaySchedule/Schedule")
                Dim hs As New HolidaySchedule()
                hs.FromXml(n.OuterXml)
                holiday.Add(hs)
            Next
        End Sub

    End Module

End Namespace
