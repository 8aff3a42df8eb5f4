Imports System
Imports System.ComponentModel
Imports DevExpress.Xpo
Imports System.Xml
Imports System.Text
Imports System.IO


Namespace Objects.Guests
    ''' <summary>
    ''' Postal address owned by a guest and keyed by a Guid. Guest pairs with
    ''' Guest.AddressCollection through the "GuestAddresses" association.
    ''' </summary>
    Public Class Address
        Inherits XPCustomObject

        <Association("GuestAddresses")> Public Guest As Guest

        Public Label As String
        Public Street As String
        Public City As String
        Public State As String
        Public Zip As String
        Public Country As String
        Private persistentID_ As Guid

        ''' <summary>
        ''' The framework generates this Guid key when the object is saved and stores it in the
        ''' column named OID. ToXml writes it as the first child element.
        ''' </summary>
        <KeyAttribute(AutoGenerate:=True), Persistent("OID")> Public Property Oid() As System.Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal value As System.Guid)
                persistentID_ = value
            End Set
        End Property

        ''' <summary>
        ''' These flags live only in memory and are never saved.
        ''' </summary>
        <NonPersistent()> Public IsChanged As Boolean
        <NonPersistent()> Public IsChecked As Boolean

        <NonPersistent(), Browsable(False)> Public ReadOnly Property IsComplete() As Boolean
            Get
                ' VB string comparison treats Nothing as "", so an unset field fails the > "" test
                ' just as an empty one does. Country and Label do not count toward completeness.
                If Street > "" And City > "" And State > "" And Zip > "" Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Builds up to three CRLF-separated lines: street, then "City, State, Zip", then country.
        ''' An empty part is dropped together with its separator. For example, Street "1 Main St",
        ''' State "OH" and Zip "44000", with City and Country unset, give "1 Main St" CRLF "OH,
        ''' 44000".
        ''' </summary>
        Public Function ToStringMultiline() As String
            'There are other buildup rules for rendering addresses in other countries
            'but until we support them we will use the default US format
            Dim streetPart As New StringBuilder 'Changed from address line by line to keep the street as it is input by the user.
            ' Nothing compares equal to String.Empty in VB, so unset fields are skipped before
            ' Trim could be called on them.
            If Me.Street <> String.Empty Then streetPart.Append(Me.Street.Trim)

            Dim cityStateZip As New StringBuilder 'Format: [City], [State], [Zip]
            If Me.City <> String.Empty Then cityStateZip.Append(Me.City.Trim)

            ' The comma is added only when something already precedes State, so a missing City
            ' does not leave a leading ", ".
            If cityStateZip.Length > 0 And Me.State <> String.Empty Then
                cityStateZip.Append(", " + Me.State.Trim)
            ElseIf Me.State <> String.Empty Then
                cityStateZip.Append(Me.State.Trim)
            End If

            If cityStateZip.Length > 0 And Me.Zip <> String.Empty Then
                cityStateZip.Append(", " + Me.Zip.Trim)
            ElseIf Me.Zip <> String.Empty Then
                cityStateZip.Append(Me.Zip.Trim)
            End If

            Dim countryPart As New StringBuilder
            If Me.Country <> String.Empty Then countryPart.Append(Me.Country.Trim)

            Dim s As New StringBuilder

            If streetPart.Length > 0 Then s.Append(streetPart)
            ' The line break goes in only between two non-empty parts, so a missing street does
            ' not start the text with a blank line.
            If s.Length > 0 And cityStateZip.Length > 0 Then
                s.Append(Chr(13) + Chr(10))
                s.Append(cityStateZip)
            ElseIf cityStateZip.Length > 0 Then
                s.Append(cityStateZip)
            End If

            If s.Length > 0 And countryPart.Length > 0 Then
                s.Append(Chr(13) + Chr(10))

                s.Append(countryPart)
            ElseIf countryPart.Length > 0 Then
                s.Append(countryPart)
            End If

            Return s.ToString
        End Function

        ''' <summary>
        ''' Uses the same pieces as ToStringMultiline on a single line. Street and city/state/zip
        ''' are joined by ", " and the country follows after two spaces, for example "1 Main St,
        ''' Springfield, IL, 62701  USA".
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim s As StringBuilder
            Dim streetPart As New StringBuilder
            If Me.Street <> String.Empty Then streetPart.Append(Me.Street.Trim)
            Dim cityStateZip As New StringBuilder
            If Me.City <> String.Empty Then cityStateZip.Append(Me.City.Trim)

            If cityStateZip.Length > 0 And Me.State <> String.Empty Then
                cityStateZip.Append(", " + Me.State.Trim)
            ElseIf Me.State <> String.Empty Then
                cityStateZip.Append(Me.State.Trim)
            End If

            If cityStateZip.Length > 0 And Me.Zip <> String.Empty Then
                cityStateZip.Append(", " + Me.Zip.Trim)
            ElseIf Me.Zip <> String.Empty Then
                cityStateZip.Append(Me.Zip.Trim)
            End If

            Dim countryPart As New StringBuilder
            If Me.Country <> String.Empty Then countryPart.Append(Me.Country.Trim)

            s = New StringBuilder
            If streetPart.Length > 0 Then s.Append(streetPart)
            If s.Length > 0 And cityStateZip.Length > 0 Then
                s.Append(", ")
                s.Append(cityStateZip)
            ElseIf cityStateZip.Length > 0 Then
                s.Append(cityStateZip)
            End If

            If s.Length > 0 And countryPart.Length > 0 Then
                s.Append("  ")
                s.Append(countryPart)
            ElseIf countryPart.Length > 0 Then
                s.Append(countryPart)
            End If

            Return s.ToString
        End Function

        ''' <summary>
        ''' Expects text shaped like ToStringMultiline output. The first line becomes Street. The
        ''' rest is split on commas and double spaces, and the pieces fill City, State, Zip and
        ''' Country in that order. Any exception is swallowed, and fields set before it keep their
        ''' new values. For example, text with no CRLF sets Street and then stops at Substring(-1).
        ''' </summary>
        Public Function Parse(ByVal value As String)

            Try
                Me.Street = value.Split(vbCr)(0).Trim
                ' Keeps the text from the first CRLF onward. For "1 Main St\r\nSpringfield, IL,
                ' 62701", splitting on CR gives "", "\nSpringfield", "\n IL", "\n 62701". Trim
                ' then yields Springfield, IL and 62701 in entries 1 to 3.
                value = value.Substring(value.IndexOf(Chr(13) + Chr(10)))
                value = value.Replace(",", vbCrLf)
                ' Most of a three-space run is consumed here, which leaves one space that the
                ' later Trim removes.
                value = value.Replace("  ", vbCrLf)
                value = value.Replace("   ", vbCrLf)
                Dim lines As String() = value.Split(vbCr)
                ' GetUpperBound returns the last index, so "> 0" means entry 1 exists. Each later
                ' field needs one more entry.
                If lines.GetUpperBound(0) > 0 Then Me.City = lines(1).Trim
                If lines.GetUpperBound(0) > 1 Then Me.State = lines(2).Trim
                If lines.GetUpperBound(0) > 2 Then Me.Zip = lines(3).Trim
                If lines.GetUpperBound(0) > 3 Then Me.Country = lines(4).Trim
            Catch
            End Try

        End Function


        ''' <summary>
        ''' Copies only the address text fields. Oid and Guest are not copied, so the target keeps
        ''' its own key and owner.
        ''' </summary>
        Public Sub CopyFrom(ByVal value As Address)
            'Substitute for the clone function - work around the non binded 
            'field limitation since it ends up cloning all the files including XPCustomObject fields

            Me.Label = value.Label
            Me.Street = value.Street
            Me.City = value.City
            Me.State = value.State
            Me.Country = value.Country
            Me.Zip = value.Zip
        End Sub

        ''' <summary>
        ''' Produces an &lt;Address&gt; fragment with OID always present and each other field only
        ''' when non-empty. Guest.ToXml inserts this string raw inside its AddressCollection
        ''' element.
        ''' </summary>
        Public Function ToXml() As String
            Dim objStrWriter As New StringWriter
            Dim xtw As New XmlTextWriter(objStrWriter)
            xtw.Formatting = Formatting.Indented
            xtw.Indentation = 4
            xtw.WriteStartElement("Address")
            With Me
                xtw.WriteElementString("OID", .Oid.ToString)
                If .City <> String.Empty Then xtw.WriteElementString("City", .City)
                If .Country <> String.Empty Then xtw.WriteElementString("Country", .Country)
                If .Label <> String.Empty Then xtw.WriteElementString("Label", .Label)
                If .State <> String.Empty Then xtw.WriteElementString("State", .State)
                If .Street <> String.Empty Then xtw.WriteElementString("Street", .Street)
                If .Zip <> String.Empty Then xtw.WriteElementString("Zip", .Zip)
            End With
            xtw.WriteEndElement() 'addressObject
            xtw.Flush()
            Return objStrWriter.ToString()
        End Function

    End Class
End Namespace
