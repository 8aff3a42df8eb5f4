' Plain in-memory holders that are not persisted: a Day holds opening hours, an open flag, a note
' and untyped TimeSlots, and each TimeSlot holds untyped TableSlots.
Imports System.DateTime

Namespace Objects.Bookings
    Public Class TimeSlot
        Public Time As TimeSpan
        Public IsEmpty As Boolean
        Public IsFull As Boolean
        Public TableSlots As New Collection()
    End Class

    Public Class Day
        Public TimeSlots As New Collection()
        Public OpeningTime As DateTime
        Public ClosingTime As DateTime
        Public IsOpen As Boolean
        Public Note As String
    End Class
End Namespace
