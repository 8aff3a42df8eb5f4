' Models a three-level venue hierarchy persisted with XPO: a Location owns Outlets, an Outlet owns
' Sections, and a Section owns Tables, while Outlets and Sections each hold regular and holiday
' schedule collections. Each level writes itself to XML with its own fields, then splices in the
' raw XML its children produce. FromXml reverses this by reparsing each child element on its own
' and adding the rebuilt object to the owning collection. A Section's schedule lookup falls back
' to its parent Outlet, so a Section must be attached to an Outlet before schedules are resolved.
' All three classes implement IMappingLocation for a shared OID and Name.
Imports System
Imports DevExpress.Xpo

Namespace Objects.Mapping

    ''' <summary>
    ''' <para>Represents Section class.</para>
    ''' </summary>
    Public Class Section
        Inherits XPCustomObject
        Implements IMappingLocation

#Region "Member Variable"
        Private _name As String
        Private persistentID_ As Guid
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Both constructors set BookingInterval to 15 and leave TurnTime at 0.
        ''' </summary>
        Public Sub New()
            Me.BookingInterval = 15
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
            Me.BookingInterval = 15
        End Sub
#End Region

#Region "Property"
        Public Property Name() As String Implements IMappingLocation.Name
            Get
                Return _name
            End Get
            Set(ByVal Value As String)
                _name = Value
            End Set
        End Property
        ''' <summary>
        ''' XPO persists plain public fields as columns, just as it does the properties.
        ''' </summary>
        Public BookingInterval As Integer
        Public TurnTime As Integer
        <Association("OutletSections")> _
        Public ParentOutlet As Outlet
#End Region

        ''' <summary>
        ''' Returns the Name.
        ''' </summary>
        ''' <returns></returns>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

        Public Function GetTablesForDate(ByVal [date] As DateTime) As XPCollection
            Return Me.TableCollection
        End Function

        Public Sub SetDefaultSchedule()
            ' The parent outlet's schedule stands in for a disabled day, so the outlet must be
            ' assigned first.
            If Me.ParentOutlet Is Nothing Then
                Throw New Exception("Parent Outlet is not set.")
            End If

            'create default schedule
            Dim startTime As Date = Date.Parse("9:00 AM")
            ' Date.Parse on a time-only string fills the date part with today's date, so both
            ' values carry the current day plus the given time of day.
            Dim endTime As Date = Date.Parse("9:00 PM")

            'monday
            Dim monday As New RegularSchedule("Monday", 1, False, True, _
                startTime, endTime, Me, Nothing)

            'tuesday
            Dim tuesday As New RegularSchedule("Tuesday", 2, False, True, _
                startTime, endTime, Me, Nothing)

            'wednesday
            Dim wednesday As New RegularSchedule("Wednesday", 3, False, True, _
                startTime, endTime, Me, Nothing)

            'thursday
            Dim thursday As New RegularSchedule("Thursday", 4, False, True, _
                startTime, endTime, Me, Nothing)

            'friday
            Dim friday As New RegularSchedule("Friday", 5, False, True, _
                startTime, endTime, Me, Nothing)

            'saturday
            Dim saturday As New RegularSchedule("Saturday", 6, False, True, _
                startTime, endTime, Me, Nothing)

            'sunday
            Dim sunday As New RegularSchedule("Sunday", 7, False, True, _
                startTime, endTime, Me, Nothing)

            ' Added in Monday-to-Sunday order, as the constructors number them 1 to 7.
            ' GetScheduleForDate looks entries up by position, so this order matters.
            Me.RegularSchedule.Add(monday)
            Me.RegularSchedule.Add(tuesday)
            Me.RegularSchedule.Add(wednesday)
            Me.RegularSchedule.Add(thursday)
            Me.RegularSchedule.Add(friday)
            Me.RegularSchedule.Add(saturday)
            Me.RegularSchedule.Add(sunday)

            ' Each schedule is saved on its own, but this section itself is not saved here.
            ' Nothing is cleared first, so a second call appends seven more entries after the
            ' first seven.
            monday.Save()
            tuesday.Save()
            wednesday.Save()
            thursday.Save()
            friday.Save()
            saturday.Save()
            sunday.Save()
        End Sub

        Public Function GetScheduleForDate(ByVal [date] As Date) As ISchedule
            ' DayOfWeek runs from 0 for Sunday to 6 for Saturday; the collection runs from Monday
            ' to Sunday, so a Wednesday gives position 2.
            Dim dayOfWeek As Integer = (CInt([date].DayOfWeek) + 6) Mod 7
            Dim schedule As HolidaySchedule = Nothing
            ' For a Sunday, DayOfWeek is 0, so (0 + 6) Mod 7 = 6, the seventh entry. The
            ' collection therefore needs at least seven RegularSchedule entries in Monday-first
            ' order, as SetDefaultSchedule creates them.
            Dim rschedule As RegularSchedule = DirectCast(Me.RegularSchedule.Object(dayOfWeek), RegularSchedule)
            If Not rschedule.Enabled Then
                ' Only this weekday's entry is swapped. The outlet's collection must follow the
                ' same Monday-first order, and ParentOutlet must be set or this line throws
                ' NullReferenceException.
                rschedule = DirectCast(Me.ParentOutlet.RegularSchedule.Object(dayOfWeek), RegularSchedule)
            End If

            ' Only the date part is compared. Only the first match is used, so a later duplicate
            ' for the same date is ignored.
            For Each hschedule As HolidaySchedule In Me.HolidaySchedule
                If hschedule.Date.Date = [date].Date Then
                    schedule = hschedule
                    Exit For
                End If
            Next

            ' The outlet's holidays are searched only when the section has none for this date, so
            ' a section holiday overrides an outlet holiday on the same day. ParentOutlet is
            ' dereferenced here whenever no section holiday matched.
            If schedule Is Nothing Then
                For Each hschedule As HolidaySchedule In Me.ParentOutlet.HolidaySchedule
                    If hschedule.Date.Date = [date].Date Then
                        schedule = hschedule
                        Exit For
                    End If
                Next
            End If

            ' A holiday from either level always wins over the regular weekday schedule, and
            ' either type is returned as ISchedule.
            If schedule Is Nothing Then
                Return rschedule
            Else
                Return schedule
            End If
        End Function

#Region "Mapping"
        ''' <summary>
        ''' Returns the XML Mapping.
        ''' </summary>
        Public Function ToXml() As String
            ' Children are inserted with WriteRaw, unescaped, so each child's ToXml must return a
            ' well-formed element.
            Dim sw As New System.IO.StringWriter
            Dim tw As New Xml.XmlTextWriter(sw)
            tw.Formatting = Xml.Formatting.Indented
            tw.Indentation = 4

            tw.WriteStartElement("Section")

            With Me
                tw.WriteElementString("OID", .OID.ToString())
                If .Name <> String.Empty Then
                    tw.WriteElementString("Name", .Name)
                End If
                ' The integers are converted to strings implicitly and always written, even when
                ' zero, so FromXml can read them back with CInt.
                tw.WriteElementString("BookingInterval", .BookingInterval)
                tw.WriteElementString("TurnTime", .TurnTime)

                'regular schedule
                tw.WriteStartElement("RegularSchedule")
                For Each content As RegularSchedule In Me.RegularSchedule
                    tw.WriteRaw(content.ToXml)
                Next
                tw.WriteEndElement()

                'holiday schedule
                tw.WriteStartElement("HolidaySchedule")
                For Each content As HolidaySchedule In Me.HolidaySchedule
                    tw.WriteRaw(content.ToXml)
                Next
                tw.WriteEndElement()

                'tables
                tw.WriteStartElement("Tables")
                ' Tables come last, but FromXml does not depend on this order because it looks
                ' elements up by name.
                For Each table As Table In Me.TableCollection
                    tw.WriteRaw(table.ToXml)
                Next
                tw.WriteEndElement()
            End With

            tw.WriteEndElement()
            ' Flush moves buffered text into the StringWriter before it is read. No XML
            ' declaration is written, which lets a parent splice the result in directly.
            tw.Flush()

            Return sw.ToString
        End Function

        ''' <summary>
        ''' Mapps from XML.
        ''' </summary>
        ''' <param name="value"></param>
        Public Sub FromXml(ByVal value As String)
            Dim doc As New Xml.XmlDocument
            ' With no resolver, LoadXml fetches no external DTDs or entities referenced by the
            ' input.
            doc.XmlResolver = Nothing
            doc.LoadXml(value)
            ' ChildNodes(0) is the root element only when the input starts with it, as ToXml
            ' output does. A leading XML declaration or comment would be picked instead.
            Dim sectionNode As Xml.XmlNode = doc.ChildNodes(0) 'select the section node.
            ' Only the section's own child elements are read, never those of nested elements.
            Dim node As Xml.XmlNode = sectionNode.SelectSingleNode("OID")
            ' New Guid throws FormatException and CInt throws InvalidCastException on malformed
            ' text. Elements that are absent leave the current values untouched.
            If node IsNot Nothing Then Me.OID = New Guid(node.InnerText)
            node = sectionNode.SelectSingleNode("Name")
            If node IsNot Nothing Then Me.Name = node.InnerText
            node = sectionNode.SelectSingleNode("BookingInterval")
            If node IsNot Nothing Then Me.BookingInterval = CInt(node.InnerText)
            node = sectionNode.SelectSingleNode("TurnTime")
            If node IsNot Nothing Then Me.TurnTime = CInt(node.InnerText)

            'tables
            node = sectionNode.SelectSingleNode("Tables")
            If node IsNot Nothing Then
                Dim tab As Table
                Dim n As Xml.XmlNode
                ' Each child element becomes a new Table rebuilt from its own outer XML and is
                ' appended. Existing tables are not cleared, so loading the same XML twice gives
                ' each table twice.
                For Each n In node.ChildNodes
                    tab = New Table()
                    tab.FromXml(n.OuterXml)
                    Me.TableCollection.Add(tab)
                Next
            End If

            'schedules
            ScheduleXml.Read(sectionNode, Me.RegularSchedule, Me.HolidaySchedule)
        End Sub
#End Region

#Region "Support XPO"
        ''' <summary>
        ''' Key(True) lets XPO generate the Guid on first save; FromXml overwrites it with the value
        ''' read from XML.
        ''' </summary>
        <Key(True)> _
        <Persistent("OID")> _
        Public Property OID() As Guid Implements IMappingLocation.OID
            Get
                Return persistentID_
            End Get
            Set(ByVal Value As Guid)
                persistentID_ = Value
            End Set
        End Property

        <Persistent("Tables")> _
        <Association("SectionTables", GetType(Table))> _
        Public ReadOnly Property TableCollection() As XPCollection
            Get
                ' GetCollection's argument must equal this property's name so XPO finds the
                ' association attributes declared on it.
                Return MyBase.GetCollection("TableCollection")
            End Get
        End Property

        <Association("SectionRegularSchedule", GetType(RegularSchedule))> _
        <Persistent("RegularSchedule")> _
        Public ReadOnly Property RegularSchedule() As XPCollection
            Get
                Return MyBase.GetCollection("RegularSchedule")
            End Get
        End Property

        <Persistent("HolidaySchedule")> _
        <Association("SectionHolidaySchedule", GetType(HolidaySchedule))> _
        Public ReadOnly Property HolidaySchedule() As XPCollection
            Get
                Return MyBase.GetCollection("HolidaySchedule")
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' <para>Represents Outlet class.</para>
    ''' </summary>
    Public Class Outlet
        Inherits XPCustomObject
        Implements IMappingLocation

#Region "Member Variable"
        Private NameCore As String

        Private persistentID_ As Guid
#End Region

#Region "Constructors"
        Public Sub New()
            Me.OID = New Guid
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
            Me.OID = New Guid
        End Sub
#End Region

#Region "Property"
        Public Property Name() As String Implements IMappingLocation.Name
            Get
                Return NameCore
            End Get
            Set(ByVal Value As String)
                NameCore = Value
            End Set
        End Property
        ''' <summary>
        ''' Pairs with Location.OutletCollection through the shared LocationOutlets name, so adding
        ''' an outlet there sets this field.
        ''' </summary>
        <Association("LocationOutlets")> _
        Public ParentLocation As Location
#End Region

        ''' <summary>
        ''' Returns the Name.
        ''' </summary>
        ''' <returns></returns>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

#Region "Mapping"
        ''' <summary>
        ''' Returns the XML Mapping.
        ''' </summary>
        Public Function ToXml() As String
            Dim sw As New System.IO.StringWriter
            Dim tw As New Xml.XmlTextWriter(sw)
            tw.Formatting = Xml.Formatting.Indented
            tw.Indentation = 4

            tw.WriteStartElement("Outlet")

            With Me
                tw.WriteElementString("OID", .OID.ToString())
                If .Name <> String.Empty Then
                    tw.WriteElementString("Name", .Name)
                End If

                'regular schedule
                tw.WriteStartElement("RegularSchedule")
                For Each content As RegularSchedule In Me.RegularSchedule
                    tw.WriteRaw(content.ToXml)
                Next
                tw.WriteEndElement()

                'holiday schedule
                tw.WriteStartElement("HolidaySchedule")
                For Each content As HolidaySchedule In Me.HolidaySchedule
                    tw.WriteRaw(content.ToXml)
                Next
                tw.WriteEndElement()

                'sections
                tw.WriteStartElement("Sections")
                ' Each section writes its full subtree, so an outlet's XML nests sections together
                ' with their schedules and tables.
                For Each content As Section In Me.SectionCollection
                    tw.WriteRaw(content.ToXml)
                Next
                tw.WriteEndElement()
            End With

            tw.WriteEndElement()
            tw.Flush()

            Return sw.ToString
        End Function

        ''' <summary>
        ''' Mapps from XML.
        ''' </summary>
        ''' <param name="value"></param>
        Public Sub FromXml(ByVal value As String)
            Dim doc As New Xml.XmlDocument
            doc.XmlResolver = Nothing
            doc.LoadXml(value)
            Dim outletNode As Xml.XmlNode = doc.ChildNodes(0) 'select the outlet node.
            ' As in Section.FromXml, only the outlet's own child elements are read.
            Dim node As Xml.XmlNode = outletNode.SelectSingleNode("OID")
            If node IsNot Nothing Then Me.OID = New Guid(node.InnerText)
            node = outletNode.SelectSingleNode("Name")
            If node IsNot Nothing Then Me.Name = node.InnerText

            'schedules
            ScheduleXml.Read(outletNode, Me.RegularSchedule, Me.HolidaySchedule)

            'sections
            node = outletNode.SelectSingleNode("Sections")
            If node IsNot Nothing Then
                Dim sect As Section
                Dim n As Xml.XmlNode
                ' Each section is reparsed alone.
                For Each n In node.ChildNodes
                    sect = New Section()
                    sect.FromXml(n.OuterXml)
                    ' Adding to this association collection links the section to this outlet
                    ' through ParentOutlet, which GetScheduleForDate relies on. The section is
                    ' filled from XML before it is attached.
                    Me.SectionCollection.Add(sect)
                Next
            End If

        End Sub
#End Region

#Region "Support XPO"
        <Key(True)> _
        <Persistent("OID")> _
        Public Property OID() As Guid Implements IMappingLocation.OID
            Get
                Return persistentID_
            End Get
            Set(ByVal Value As Guid)
                persistentID_ = Value
            End Set
        End Property

        <Association("OutletSections", GetType(Section))> _
        <Persistent("Sections")> _
        Public ReadOnly Property SectionCollection() As XPCollection
            Get
                ' OutletSections pairs this collection with Section.ParentOutlet.
                Return MyBase.GetCollection("SectionCollection")
            End Get
        End Property

        <Persistent("RegularSchedule")> _
        <Association("OutletRegularSchedule", GetType(RegularSchedule))> _
        Public ReadOnly Property RegularSchedule() As XPCollection
            Get
                Return MyBase.GetCollection("RegularSchedule")
            End Get
        End Property

        <Association("OutletHolidaySchedule", GetType(HolidaySchedule))> _
        <Persistent("HolidaySchedule")> _
        Public ReadOnly Property HolidaySchedule() As XPCollection
            Get
                Return MyBase.GetCollection("HolidaySchedule")
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' <para>Represents Location class.</para>
    ''' </summary>
    Public Class Location
        Inherits XPCustomObject
        Implements IMappingLocation

#Region "Constructors"
        Public Sub New()

        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
#End Region

#Region "Member Variable"
        Private NameCore As String

        Private persistentID_ As Guid
#End Region

#Region "Properties"
        <Persistent("OID")> _
        <Key(True)> _
        Public Property OID() As Guid Implements IMappingLocation.OID
            Get
                Return persistentID_
            End Get
            Set(ByVal Value As Guid)
                persistentID_ = Value
            End Set
        End Property

        Public Property Name() As String Implements IMappingLocation.Name
            Get
                Return NameCore
            End Get
            Set(ByVal Value As String)
                NameCore = Value
            End Set
        End Property

        ''' <summary>
        ''' Pairs with Outlet.ParentLocation, and XPO keeps both ends in step when outlets are added
        ''' here.
        ''' </summary>
        <Association("LocationOutlets", GetType(Outlet))> _
        <Persistent("Outlets")> _
        Public ReadOnly Property OutletCollection() As XPCollection
            Get
                Return MyBase.GetCollection("OutletCollection")
            End Get
        End Property
#End Region

        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

#Region "Mapping"
        ''' <summary>
        ''' Returns the XML Mapping.
        ''' </summary>
        Public Function ToXml() As String
            Dim sw As New System.IO.StringWriter
            Dim tw As New Xml.XmlTextWriter(sw)
            tw.Formatting = Xml.Formatting.Indented
            tw.Indentation = 4

            tw.WriteStartElement("Location")

            With Me
                tw.WriteElementString("OID", .OID.ToString())
                If .Name <> String.Empty Then
                    tw.WriteElementString("Name", .Name)
                End If

                'outlets
                tw.WriteStartElement("Outlets")
                For Each content As Outlet In Me.OutletCollection
                    ' Each outlet's XML already contains its sections and tables, so a location's
                    ' ToXml writes out the whole hierarchy below it.
                    tw.WriteRaw(content.ToXml)
                Next
                tw.WriteEndElement()
            End With

            tw.WriteEndElement()
            tw.Flush()

            Return sw.ToString
        End Function

        ''' <summary>
        ''' Mapps from XML.
        ''' </summary>
        ''' <param name="value"></param>
        Public Sub FromXml(ByVal value As String)
            Dim doc As New Xml.XmlDocument
            doc.XmlResolver = Nothing
            doc.LoadXml(value)
            ' As in the other FromXml methods, the first child node must be the location element
            ' itself.
            Dim locationNode As Xml.XmlNode = doc.ChildNodes(0) 'select the location node.
            Dim node As Xml.XmlNode = locationNode.SelectSingleNode("OID")
            If node IsNot Nothing Then Me.OID = New Guid(node.InnerText)
            node = locationNode.SelectSingleNode("Name")
            If node IsNot Nothing Then Me.Name = node.InnerText

            'outlets
            node = locationNode.SelectSingleNode("Outlets")
            If node IsNot Nothing Then
                Dim outlet As Outlet
                Dim n As Xml.XmlNode
                ' Each outlet is rebuilt from its own element and appended, with its sections and
                ' tables rebuilt in turn by Outlet.FromXml. Nothing already in OutletCollection is
                ' removed.
                For Each n In node.ChildNodes
                    outlet = New Outlet()
                    outlet.FromXml(n.OuterXml)
                    Me.OutletCollection.Add(outlet)
                Next
            End If

        End Sub
#End Region

    End Class
End Namespace
