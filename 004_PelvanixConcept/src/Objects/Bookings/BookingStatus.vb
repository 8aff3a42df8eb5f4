' Persisted lookup entry for a booking's state, with a Guid key generated by XPO, a Description
' that ToString returns, and a Sequence integer.
Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering

Namespace Objects.Bookings
    Public Class BookingStatus
        Inherits XPCustomObject

        Private persistentID_ As Guid

        Public Description As String
        Public Sequence As Integer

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

#Region "ToString()"

        Public Overrides Function ToString() As String
            Return Description
        End Function

#End Region

#Region "Constructors"

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Fills both fields; the parameterless form leaves Description Nothing and Sequence 0, so
        ''' ToString then returns Nothing.
        ''' </summary>
        Public Sub New(ByVal description As String, ByVal sequence As Integer)
            Me.Description = description
            Me.Sequence = sequence
        End Sub

#End Region

    End Class

End Namespace
