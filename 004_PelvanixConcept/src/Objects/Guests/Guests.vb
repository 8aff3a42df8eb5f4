' Defines XPO persistent classes for a guest's telephone entries, preferences and name parts.
' Telephone and Preference keep a Guid key in a private field, exposed through an Oid property
' mapped to the OID column. NameClass gets its key from XPObject instead. Telephone can write
' itself as one indented XML element, and NameClass joins its non-empty parts into a single full
' name.
Imports System.Text
Imports DevExpress.Xpo

Namespace Objects.Guests
    Public Class Telephone
        Inherits DevExpress.Xpo.XPCustomObject

#Region "Private"
        Private persistentID_ As Guid
#End Region


#Region "Interface"
        ''' <summary>
        ''' The association name must match the one on the Guest side, so XPO treats this field and
        ''' Guest's telephone collection as two ends of one relationship.
        ''' </summary>
        <Association("GuestTelephones")> _
        Public Guest As Guest
        Public Label As String
        <ExplicitLoading(2)> _
        Public PhoneNumber As String
        <ExplicitLoading(2)> _
        Public DisplayAs As String
#End Region

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Key(True) has XPO generate the key value when a new object is saved, and Persistent maps
        ''' it to the OID column.
        ''' </summary>
        <Persistent("OID")> _
        <Key(True)> _
        Public Property Oid() As Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal Value As Guid)
                persistentID_ = Value
            End Set
        End Property

        Public Function ToXml() As String
            Dim sw As New System.IO.StringWriter
            Dim tw As New Xml.XmlTextWriter(sw)
            tw.Formatting = Xml.Formatting.Indented
            tw.Indentation = 4

            tw.WriteStartElement("Telephone")

            With Me
                tw.WriteElementString("OID", .Oid.ToString)
                ' In VB a Nothing string compares equal to String.Empty, so unset fields are
                ' skipped as well as empty ones, while OID is always written.
                If .PhoneNumber <> String.Empty Then
                    tw.WriteElementString("PhoneNumber", .PhoneNumber)
                End If
                If .Label <> String.Empty Then
                    tw.WriteElementString("Label", .Label)
                End If
                If .DisplayAs <> String.Empty Then
                    tw.WriteElementString("DisplayAs", .DisplayAs)
                End If
            End With

            tw.WriteEndElement()
            ' Flush pushes buffered text into the StringWriter before it is read. No XML
            ' declaration is written, only the one element.
            tw.Flush()

            Return sw.ToString
        End Function

        Public Overrides Function ToString() As String
            Return DisplayAs
        End Function
    End Class

    Public Class Preference
        Inherits DevExpress.Xpo.XPCustomObject

#Region "Private"
        Private persistentID_ As Guid
#End Region

#Region "Interface"
        Public Guest As Guest

        Public Allergies As String
        Public Beverage As String
        Public Food As String
        Public Interests As String
        Public Newspaper As String
        Public Seating As String
        Public Server As String
        Public Service As String
        Public CustomPreference1 As String
        Public CustomPreference2 As String
        Public CustomPreference3 As String
        Public CustomPreference4 As String
#End Region

        Public Sub New()

        End Sub
        <Key(True)> _
            <Persistent("OID")> _
        Public Property Oid() As Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal Value As Guid)
                persistentID_ = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Unlike the other classes here, it inherits XPObject, which supplies its own integer key.
    ''' </summary>
    Public Class NameClass
        Inherits DevExpress.Xpo.XPObject

#Region "Interface"
        Public Title As String
        Public FirstName As String
        Public MiddleName As String
        Public LastName As String
        Public Suffix As String
        Public DisplayAs As String
#End Region

        ''' <summary>
        ''' Each non-empty part is appended with a trailing space and the last space is trimmed, so
        ''' Title "Mr", an empty FirstName and LastName "X" give "Mr X". Nothing compares as an
        ''' empty string, so unset parts are skipped too.
        ''' </summary>
        Public Function FullName() As String
            Dim fname As New StringBuilder
            If Title > "" Then fname.Append(Title & " ")
            If FirstName > "" Then fname.Append(FirstName & " ")
            If MiddleName > "" Then fname.Append(MiddleName & " ")
            If LastName > "" Then fname.Append(LastName & " ")
            If Suffix > "" Then fname.Append(Suffix & " ")
            Return fname.ToString.Trim
        End Function

        Public Overrides Function ToString() As String
            Return DisplayAs
        End Function

        Public Sub New()
            ' This constructor is required by the 
            ' persistence mechanism (OR Layer)
        End Sub

    End Class

End Namespace
