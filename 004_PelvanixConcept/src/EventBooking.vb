Imports DevExpress.Xpo
Imports Pelvanix.Concept.Objects.Bookings

''' <summary>
''' Persisted booking that links one guest to one event and carries a party size, a free-text note
''' and a status record.
''' </summary>
Public Class EventBooking
    Inherits XPObject
    <Association("GuestEventBookings")> Public Guest As Objects.Guests.Guest
    <Association("EventBookings")> Public [Event] As [Event]

    <Size(SizeAttribute.Unlimited)> Public Note As String
    Public Size As Integer
    Public Status As EventBookingStatus
End Class

''' <summary>
''' Lookup row for booking states. Sequence is a plain integer stored beside the name.
''' </summary>
Public Class EventBookingStatus
    Inherits XPObject
    Public Name As String
    Public Sequence As Integer
End Class
