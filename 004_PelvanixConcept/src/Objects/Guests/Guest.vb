Imports System.Drawing
Imports System.Xml
Imports System.Text
Imports System
Imports DevExpress.Xpo
Imports System.IO

Namespace Objects.Guests

    ''' <summary>
    ''' Persisted guest record holding names, membership figures, a photo and a default address and
    ''' telephone. It also owns collections of addresses, phones, emails, key dates, credit cards
    ''' and activities, and links to bookings. The guest converts to and from XML through ToXml,
    ''' ToXmlLight and FromXml.
    ''' </summary>
    Public Class Guest
        Inherits XPCustomObject

        Public Event GuestChanged(ByVal guest As Guest)

        Public MemberNumber As String 'A generated Membership number assigned when a new record is added.  Format: [YYMMDDHHmmss] 
        Public MemberStatus As String '"Active / Inactive" ==> This might be a better fit in the membership object 	
        Public AmountSpent As Double 'doesn't need to be in a membership object. This can be computed from summing activities. This way we avoid trying to keep the members record current. 	
        Public PointsBalance As Integer 'doesn't need to be in a membership object ==> Can be summed from the Points collection 	
        Public PointsTotal As Integer 'doesn't need to be in a membership object ==> can be summed from the Points collection 	
        Public SpouseName As String
        <Size(SizeAttribute.Unlimited)> Public Note As String
        Public Photo As Byte()
        Public MemberSince As Date
        Private persistentID_ As Guid
        ''' <summary>
        ''' Saved under the column name LastVisit but kept private, so callers go through the
        ''' LastVisit property. That property turns Date.MinValue into Nothing.
        ''' </summary>
        <Persistent("LastVisit")> Private LastVisitCore As Date
        'should be added to the member object
        <Size(SizeAttribute.Unlimited)> Public Children As String

        ''' <summary>
        ''' These defaults are plain references, separate from the collections below.
        ''' ExplicitLoading(1) has XPO fetch the referenced record one level deep along with the
        ''' guest.
        ''' </summary>
        <Persistent("DefaultAddress"), ExplicitLoading(1)> Public DefaultAddress As Address
        <Persistent("DefaultTelephone"), ExplicitLoading(1)> Public DefaultTelephone As Telephone
        ''' <summary>
        ''' Aggregated makes the addresses owned parts of the guest, so XPO deletes them together
        ''' with it.
        ''' </summary>
        <Aggregated, Persistent("Address"), Association("GuestAddresses", GetType(Address))> Public ReadOnly Property AddressCollection() As XPCollection
            Get
                ' The name passed to GetCollection must match the property name, or XPO cannot
                ' resolve the association member.
                Return GetCollection("AddressCollection")
            End Get
        End Property
        <Association("GuestActivities", GetType(Activity)), Aggregated, Persistent("Activity")> Public ReadOnly Property ActivityCollection() As XPCollection
            Get
                Return GetCollection("ActivityCollection")
            End Get
        End Property
        <Association("GuestTelephones", GetType(Telephone)), Aggregated, Persistent("Telephone")> Public ReadOnly Property TelephoneCollection() As XPCollection
            Get
                Return GetCollection("TelephoneCollection")
            End Get
        End Property
        <Association("GuestEmails", GetType(Email)), Aggregated, Persistent("Email")> Public ReadOnly Property EmailCollection() As XPCollection
            Get
                Return GetCollection("EmailCollection")
            End Get
        End Property

        <Association("GuestKeyDates", GetType(KeyDate)), Aggregated, Persistent("KeyDate")> Public ReadOnly Property KeyDatesCollection() As XPCollection
            Get
                Return GetCollection("KeyDatesCollection")
            End Get
        End Property
        ''' <summary>
        ''' Bookings are the one association here without Aggregated, so they are not treated as
        ''' owned parts of the guest.
        ''' </summary>
        <Association("GuestBookings", GetType(Pelvanix.Concept.Objects.Bookings.Booking))> Public ReadOnly Property BookingCollection() As XPCollection
            Get
                Return GetCollection("BookingCollection")
            End Get
        End Property

        <Association("GuestCreditCards", GetType(CreditCard)), Aggregated, Persistent("CreditCard")> Public ReadOnly Property CreditCardCollection() As XPCollection
            Get
                Return GetCollection("CreditCardCollection")
            End Get
        End Property
        Public Preference As Preference
        ''' <summary>
        ''' Every read decodes the Photo bytes into a new Bitmap over a new MemoryStream. The result
        ''' is Nothing when no photo is stored.
        ''' </summary>
        <NonPersistent()> ReadOnly Property Image() As Image
            Get
                If Not Photo Is Nothing Then
                    Dim m As MemoryStream
                    m = New MemoryStream(Photo)
                    Return New Bitmap(m)
                Else
                    Return Nothing
                End If
            End Get
        End Property
        Public Title As String    'Dr., Mr., Ms, etc
        Public FirstName As String
        Public MiddleName As String
        Public LastName As String
        Public Suffix As String
        Public DisplayAs As String
        Public Company As String
        Public JobTitle As String
        Private _crypto As Crypto

        ''' <summary>
        ''' Flattened values for binding that return Nothing rather than throwing when no default
        ''' address is set.
        ''' </summary>
        ReadOnly Property DefaultAddressStreet() As String
            Get
                If Not DefaultAddress Is Nothing Then
                    Return DefaultAddress.Street
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ReadOnly Property DefaultAddressCity() As String
            Get
                If Not DefaultAddress Is Nothing Then
                    Return DefaultAddress.City
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ReadOnly Property DefaultAddressState() As String
            Get
                If Not DefaultAddress Is Nothing Then
                    Return DefaultAddress.State
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Shows the default telephone's DisplayAs text, or Nothing when no default telephone is
        ''' set.
        ''' </summary>
        ReadOnly Property DefaultTelephoneString() As String
            Get
                If Not DefaultTelephone Is Nothing Then
                    Return DefaultTelephone.DisplayAs
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' The framework generates this Guid key on save and stores it in the OID column. FromXml
        ''' can overwrite it from an &lt;OID&gt; element.
        ''' </summary>
        <KeyAttribute(AutoGenerate:=True), Persistent("OID")> Public Property Oid() As Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal value As Guid)
                persistentID_ = value
            End Set
        End Property

        'Create a Full name function that will return the guest's full name
        'based on the current name fields
        Public Function FullName() As String
            ' Appends each non-empty part in the order Title, First, Middle, Last, Suffix, each
            ' followed by a space, then trims the last space. DisplayAs is not used. For example,
            ' "Dr.", "Ann" and "Lee" give "Dr. Ann Lee".
            Dim name As New StringBuilder
            If Title > String.Empty Then name.Append(Title + " ")
            If FirstName > String.Empty Then name.Append(FirstName + " ")
            If MiddleName > String.Empty Then name.Append(MiddleName + " ")
            If LastName > String.Empty Then name.Append(LastName + " ")
            If Suffix > String.Empty Then name.Append(Suffix + " ")
            Return name.ToString.Trim
        End Function

        Sub New()
            _crypto = New Crypto("00000000-0000-0000-0000-000000000000")
        End Sub

        ''' <summary>
        ''' Builds a guest from text produced by ToXml or ToXmlLight. Only scalar fields are read
        ''' back, and nested address, phone and email elements are ignored.
        ''' </summary>
        Sub New(ByVal xmlString As String)
            _crypto = New Crypto("00000000-0000-0000-0000-000000000000")
            FromXml(xmlString)
        End Sub

        ''' <summary>
        ''' Typed as Object so an unset date reads as Nothing for binding. The setter converts
        ''' whatever it receives to Date. Nothing becomes Date.MinValue, and FromXml passes element
        ''' text that VB converts implicitly.
        ''' </summary>
        Public Property LastVisit() As Object
            Get
                If LastVisitCore.Equals(Date.MinValue) Then Return Nothing
                Return LastVisitCore
            End Get
            Set(ByVal Value As Object)
                LastVisitCore = Value
            End Set
        End Property

        'Added a string wrapper to handle null values
        Private Function ConvertToString(ByVal value As Object) As Object
            ' Maps Nothing to DBNull.Value, giving a database or binding target a real null; any
            ' other value becomes its ToString text.
            If value Is Nothing Then Return DBNull.Value
            Return value.ToString
        End Function

        ''' <summary>
        ''' Each "//Name" query searches the whole document and takes the first match. Missing
        ''' elements leave the field as it was. ToXml writes the guest's own OID before any nested
        ''' item's OID, so the first OID found belongs to the guest. The element names match ToXml,
        ''' including PrefixName, SuffixName, DisplayAsName and Notes.
        ''' </summary>
        Public Sub FromXml(ByVal value As String)
            Dim doc As New XmlDocument()
            Dim xmlNodeGot As XmlNode
            ' With no resolver, loading makes no requests for external DTDs or entities.
            doc.XmlResolver = Nothing
            doc.LoadXml(value)
            Dim rootNode As XmlNode = doc.ChildNodes(0)
            xmlNodeGot = doc.SelectSingleNode("//OID")
            ' A malformed OID makes New Guid throw before any other field is set. Nothing here
            ' catches the exception.
            If Not xmlNodeGot Is Nothing Then Me.Oid = New Guid(xmlNodeGot.InnerText)
            xmlNodeGot = doc.SelectSingleNode("//MemberNumber")
            If Not xmlNodeGot Is Nothing Then Me.MemberNumber = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//MemberSince")
            ' CDate parses with the current culture, matching how ToXml turns MemberSince into
            ' text. The two ends must therefore run under compatible cultures.
            If Not xmlNodeGot Is Nothing Then Me.MemberSince = CDate(xmlNodeGot.InnerText)
            xmlNodeGot = doc.SelectSingleNode("//LastVisit")
            If Not xmlNodeGot Is Nothing Then Me.LastVisit = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//MemberStatus")
            If Not xmlNodeGot Is Nothing Then Me.MemberStatus = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//PointsBalance")
            If Not xmlNodeGot Is Nothing Then Me.PointsBalance = CInt(xmlNodeGot.InnerText)
            xmlNodeGot = doc.SelectSingleNode("//PointsTotal")
            If Not xmlNodeGot Is Nothing Then Me.PointsTotal = CInt(xmlNodeGot.InnerText)
            xmlNodeGot = doc.SelectSingleNode("//AmountSpent")
            ' XmlConvert uses the culture-invariant format that ToXml writes for AmountSpent.
            If Not xmlNodeGot Is Nothing Then Me.AmountSpent = XmlConvert.ToDouble(xmlNodeGot.InnerText)
            xmlNodeGot = doc.SelectSingleNode("//PrefixName")
            If Not xmlNodeGot Is Nothing Then Me.Title = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//FirstName")
            If Not xmlNodeGot Is Nothing Then Me.FirstName = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//MiddleName")
            If Not xmlNodeGot Is Nothing Then Me.MiddleName = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//LastName")
            If Not xmlNodeGot Is Nothing Then Me.LastName = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//SuffixName")
            If Not xmlNodeGot Is Nothing Then Me.Suffix = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//DisplayAsName")
            If Not xmlNodeGot Is Nothing Then Me.DisplayAs = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//Company")
            If Not xmlNodeGot Is Nothing Then Me.Company = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//JobTitle")
            If Not xmlNodeGot Is Nothing Then Me.JobTitle = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//Notes")
            If Not xmlNodeGot Is Nothing Then Me.Note = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//SpouseName")
            If Not xmlNodeGot Is Nothing Then Me.SpouseName = xmlNodeGot.InnerText
            xmlNodeGot = doc.SelectSingleNode("//Children")
            If Not xmlNodeGot Is Nothing Then Me.Children = xmlNodeGot.InnerText
        End Sub

        ''' <summary>
        ''' Full export. Scalar fields are written only when non-empty or non-zero. Addresses,
        ''' telephones and emails follow, each nested under a collection element through the item's
        ''' own ToXml. Key dates, credit cards, activities, bookings, Preference and Photo are not
        ''' written.
        ''' </summary>
        Public Function ToXml() As String
            Dim objStrWriter As New StringWriter
            Dim xtw As New XmlTextWriter(objStrWriter)
            xtw.Formatting = Formatting.Indented
            xtw.Indentation = 4
            xtw.WriteStartElement("Guest")
            With Me
                xtw.WriteElementString("OID", .Oid.ToString)
                If .MemberNumber <> String.Empty Then xtw.WriteElementString("MemberNumber", .MemberNumber)
                ' The Date is converted to text with the current culture. FromXml reads it back
                ' with CDate.
                If .MemberSince <> Date.MinValue Then xtw.WriteElementString("MemberSince", .MemberSince)
                ' LastVisit reports Nothing when unset, so the element is left out.
                If Not .LastVisit Is Nothing Then xtw.WriteElementString("LastVisit", .LastVisit)
                If .MemberStatus <> String.Empty Then xtw.WriteElementString("MemberStatus", .MemberStatus)
                ' Zero values are omitted, so on import FromXml leaves these fields at whatever
                ' they already hold.
                If .AmountSpent <> 0.0 Then xtw.WriteElementString("AmountSpent", XmlConvert.ToString(.AmountSpent))
                If .PointsBalance <> 0 Then xtw.WriteElementString("PointsBalance", XmlConvert.ToString(.PointsBalance))
                If .PointsTotal <> 0 Then xtw.WriteElementString("PointsTotal", XmlConvert.ToString(.PointsTotal))
                If .Title <> String.Empty Then xtw.WriteElementString("PrefixName", .Title)
                If .FirstName <> String.Empty Then xtw.WriteElementString("FirstName", .FirstName)
                If .MiddleName <> String.Empty Then xtw.WriteElementString("MiddleName", .MiddleName)
                If .LastName <> String.Empty Then xtw.WriteElementString("LastName", .LastName)
                If .Suffix <> String.Empty Then xtw.WriteElementString("SuffixName", .Suffix)
                If .DisplayAs <> String.Empty Then xtw.WriteElementString("DisplayAsName", .DisplayAs)
                If .Company <> String.Empty Then xtw.WriteElementString("Company", .Company)
                If .JobTitle <> String.Empty Then xtw.WriteElementString("JobTitle", .JobTitle)
                If .Note <> String.Empty Then xtw.WriteElementString("Notes", .Note.Trim)
                If .SpouseName <> String.Empty Then xtw.WriteElementString("SpouseName", .SpouseName)
                If .Children <> String.Empty Then xtw.WriteElementString("Children", .Children)

                ' WriteRaw inserts each child's XML text unescaped. The output stays well formed
                ' only because every child string is one complete element.
                If .AddressCollection.Count > 0 Then
                    xtw.WriteStartElement("AddressCollection")
                    For Each addressItem As Address In .AddressCollection
                        xtw.WriteRaw(addressItem.ToXml)
                    Next
                    xtw.WriteEndElement()
                End If
                If .TelephoneCollection.Count > 0 Then
                    xtw.WriteStartElement("TelephoneCollection")
                    For Each telephoneItem As Telephone In .TelephoneCollection
                        xtw.WriteRaw(telephoneItem.ToXml)
                    Next
                    xtw.WriteEndElement()
                End If
                If .EmailCollection.Count > 0 Then
                    xtw.WriteStartElement("EmailCollection")
                    For Each emailItem As Email In .EmailCollection
                        xtw.WriteRaw(emailItem.ToXml)
                    Next
                    xtw.WriteEndElement()
                End If

            End With
            xtw.WriteEndElement() 'Guest
            xtw.Flush()
            Return objStrWriter.ToString()
        End Function

        'Add function for writing summary and key identifiers to XML
        'this way we avoid dragging in full details when all is needed if for instance dragging guests into a dialog or another object
        Public Function ToXmlLight() As String
            ' Writes only OID, MemberNumber and DisplayAsName, under the same element names ToXml
            ' uses. FromXml and New(xml) therefore accept either form, and the other fields stay
            ' unset.
            Dim objStrWriter As New StringWriter
            Dim xtw As New XmlTextWriter(objStrWriter)
            xtw.Formatting = Formatting.Indented
            xtw.Indentation = 4
            xtw.WriteStartElement("Guest")
            With Me
                xtw.WriteElementString("OID", .Oid.ToString)
                If .MemberNumber <> String.Empty Then xtw.WriteElementString("MemberNumber", .MemberNumber)
                If .DisplayAs <> String.Empty Then xtw.WriteElementString("DisplayAsName", .DisplayAs)
            End With
            xtw.WriteEndElement() 'Guest
            xtw.Flush()
            Return objStrWriter.ToString()
        End Function

        '==============================================
        ' Non persistent properties to facilitate binding
        '==============================================
        <NonPersistent()> Public ReadOnly Property MemberSinceW() As Object
            Get
                ' An unset date binds as blank, and any time part is dropped.
                If MemberSince = Date.MinValue Then Return Nothing
                Return MemberSince.Date
            End Get
        End Property

        <NonPersistent()> Public ReadOnly Property PointsBalanceW() As Object
            Get
                ' A balance of zero binds as blank, so a true zero looks the same as no balance.
                If PointsBalance = 0 Then Return Nothing
                Return PointsBalance
            End Get
        End Property

        Public Overrides Function ToString() As String
            ' Returns DisplayAs as stored. It is not built from the name parts and may be Nothing.
            Return DisplayAs
        End Function

    End Class

End Namespace
