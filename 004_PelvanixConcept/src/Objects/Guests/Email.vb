Imports System.Xml
Imports System.IO
Imports DevExpress.Xpo


Namespace Objects.Guests
    ''' <summary>
    ''' ExpandableObjectConverter lets property grids show the email's fields as expandable
    ''' sub-items.
    ''' </summary>
    <System.ComponentModel.TypeConverter( _
    GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class Email
        Inherits XPCustomObject

        ''' <summary>
        ''' Owner link, paired with Guest.EmailCollection through the "GuestEmails" association.
        ''' </summary>
        <Association("GuestEmails")> Public Guest As Guest
        Public Label As String
        Public Address As String

        Public Sub New()
            MyBase.New()
        End Sub

        Private persistentID_ As Guid
        ''' <summary>
        ''' The framework generates this Guid key when the object is saved and stores it in the OID
        ''' column.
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
        ''' Emits an &lt;Email&gt; fragment with OID always present, and Address and Label only when
        ''' non-empty. Guest.ToXml embeds it raw inside EmailCollection.
        ''' </summary>
        Public Function ToXml() As String
            Dim objStrWriter As New StringWriter
            Dim xtw As New XmlTextWriter(objStrWriter)
            xtw.Formatting = Formatting.Indented
            xtw.Indentation = 4
            xtw.WriteStartElement("Email")
            With Me
                xtw.WriteElementString("OID", .Oid.ToString)
                If .Address <> String.Empty Then xtw.WriteElementString("Address", .Address)
                If .Label <> String.Empty Then xtw.WriteElementString("Label", .Label)
            End With
            xtw.WriteEndElement() 'Email
            xtw.Flush()
            Return objStrWriter.ToString()
        End Function
    End Class
End Namespace
