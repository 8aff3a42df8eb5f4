' Defines a persisted key date for a guest: a DateTime with a description, an Annual flag and
' unlimited-length notes. It is linked to its Guest through the GuestKeyDates association and
' keyed by a Guid held in a private field behind Oid.
Imports DevExpress.Xpo

Namespace Objects.Guests
    Public Class KeyDate
        Inherits DevExpress.Xpo.XPCustomObject

#Region "Private"
        Private persistentID_ As Guid
#End Region


#Region "Interface"
        <Association("GuestKeyDates")> _
        Public Guest As Guest
        Public [Date] As DateTime
        Public Description As String
        Public Annual As Boolean
        ''' <summary>
        ''' SizeAttribute.Unlimited lets XPO map Notes to an unbounded text column instead of the
        ''' default string length.
        ''' </summary>
        <Size(SizeAttribute.Unlimited)> _
        Public Notes As String
#End Region

        Public Sub New()

        End Sub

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

        End Class

End Namespace
