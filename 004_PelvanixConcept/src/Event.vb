''' <summary>
''' Persists an event through XPO with its name, date, start and end times, capacity, waiting-list
''' flag and status record; bookings load through GetCollection, keyed by the property's own name
''' under the EventBookings association.
''' </summary>
Public Class [Event]
    Inherits DevExpress.Xpo.XPObject

    Public Name As String
    Public [Date] As Date
    Public StartTime As Date
    Public EndTime As Date
    Public Capacity As Integer
    Public AllowWaitingList As Boolean
    Public Status As EventStatus

    <DevExpress.Xpo.Association("EventBookings", GetType(EventBooking)), DevExpress.Xpo.Persistent("EventBooking")> _
    Public ReadOnly Property EventBookingCollection() As DevExpress.Xpo.XPCollection
        Get
            Return GetCollection("EventBookingCollection")
        End Get
    End Property

End Class
