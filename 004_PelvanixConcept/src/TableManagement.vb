' Builds the booking grid for one section and day. GetDaysAvailability takes opening and closing
' times from the section's schedule for that date and lays out one time slot per booking interval,
' with a TableSlot for each table. It then attaches each booking for that section and day to the
' table slots it covers. DailyTableSheet makes a flat list of empty table slots in fixed 15-minute
' steps, and TableSlot is the cell both use.
Imports Pelvanix.Concept.Objects.Bookings
Imports Pelvanix.Concept.Objects.Mapping

Public Class TableManagement
    Public Shared Function GetDaysAvailability(ByVal section As Section, ByVal [date] As Date) As Day
        Dim availableDay As Day = New Day

        Dim bookingCollection As DevExpress.Xpo.XPCollection
        Dim slotTime As DateTime
        Dim sectionCriteria As DevExpress.Xpo.BinaryOperator = New DevExpress.Xpo.BinaryOperator("Section", section, DevExpress.Xpo.BinaryOperatorType.Equal)
        Dim bookingDateCriteria As DevExpress.Xpo.BinaryOperator = New DevExpress.Xpo.BinaryOperator("Date", [date].Date, DevExpress.Xpo.BinaryOperatorType.Equal)
        Dim criteria As DevExpress.Xpo.GroupOperator = New DevExpress.Xpo.GroupOperator(DevExpress.Xpo.GroupOperatorType.And, sectionCriteria, bookingDateCriteria)

        'get open and close times
        Dim scheduledDay As ISchedule = section.GetScheduleForDate([date])

        availableDay.IsOpen = scheduledDay.IsOpen
        ' Round-tripping through TimeOfDay text keeps only the time, placed on the current date,
        ' so the slot loop and the closing test compare times on one common day.
        availableDay.OpeningTime = Date.Parse(scheduledDay.OpeningTime.TimeOfDay.ToString)
        availableDay.ClosingTime = Date.Parse(scheduledDay.ClosingTime.TimeOfDay.ToString)

        'get the bookings
        bookingCollection = New DevExpress.Xpo.XPCollection(GetType(Booking), _
                criteria, New DevExpress.Xpo.SortProperty() {New DevExpress.Xpo.SortProperty("Time", DevExpress.Xpo.SortingDirection.Ascending)})

        ' Name order fixes the order in which each time slot's TableSlots are added; each one is
        ' keyed by its table's Oid text so bookings can find it.
        section.TableCollection.Sorting.Clear()
        section.TableCollection.Sorting.Add(New DevExpress.Xpo.SortProperty("Name", DevExpress.Xpo.SortingDirection.Ascending))

        'Fill array with table times
        slotTime = availableDay.OpeningTime
        ' Slots run from opening up to and including closing. For example, opening 18:00, closing
        ' 22:00 and a 30-minute interval give nine slots, 18:00 through 22:00, keyed by TimeSpan
        ' text such as 18:00:00. At least one slot is always made, and BookingInterval must be
        ' positive for the loop to end.
        Do
            Dim ts As New TimeSlot
            ts.Time = slotTime.TimeOfDay
            availableDay.TimeSlots.Add(ts, ts.Time.ToString)
            'Create a table slot for every Section table at the current time
            For Each t As Table In section.TableCollection
                Dim slot As New TableSlot(t)
                slot.StartTime = ts.Time
                slot.EndTime = ts.Time.Add(New TimeSpan(0, section.BookingInterval, 0))
                ts.TableSlots.Add(slot, slot.Table.Oid.ToString)
            Next

            slotTime = slotTime.AddMinutes(section.BookingInterval)

            If slotTime > availableDay.ClosingTime Then Exit Do

        Loop


        'Index the bookings
        '-----
        ' I've put this bit is for now, to stop errors occuring!
        '-----
        Dim tableCounter As Integer = 1
        For Each b As Booking In bookingCollection
            'get the start and end time
            Dim bookingStart As TimeSpan = b.Time.TimeOfDay
            Dim bookingEnd As TimeSpan = b.Time.TimeOfDay.Add(New TimeSpan(0, b.TurnMinutes, 0))

            'index these times
            Dim slotSpan As TimeSpan = bookingStart
            ' Example: an 18:00 booking with 90 turn minutes and a 30-minute interval marks 18:00,
            ' 18:30 and 19:00, then stops at 19:30. The Catch skips any start time that is off the
            ' slot grid; a table that has no slot here is skipped alone.
            Do
                Dim ts As TimeSlot
                Try
                    ts = availableDay.TimeSlots(slotSpan.ToString)
                    'get the booking table IDs
                    For Each t As Table In b.Tables
                        If ts.TableSlots.Contains(t.Oid.ToString) Then
                            Dim bookedSlot As TableSlot = ts.TableSlots.Item(t.Oid.ToString)
                            ' Bookings are visited in ascending time, so where two overlap on one
                            ' table slot, the later-starting booking stays attached.
                            bookedSlot.Booking = b
                        End If
                    Next
                Catch
                End Try
                slotSpan = slotSpan.Add(New TimeSpan(0, section.BookingInterval, 0))
            Loop Until slotSpan >= bookingEnd Or slotSpan > availableDay.ClosingTime.TimeOfDay
        Next

        Return availableDay
    End Function
End Class

Class DailyTableSheet
    Friend [Date] As DateTime
    Friend TimeSlots As New Collection

    Const interval As Integer = 15

    ''' <summary>
    ''' Steps in 15-minute rounds from opening until closing is reached, adding one TableSlot per
    ''' table each round with no times set. Opening 09:00 and closing 10:00 give four rounds, and at
    ''' least one round always runs.
    ''' </summary>
    Public Sub New(ByVal section As Section, ByVal [date] As DateTime)
        currentSection = section
        Me.Date = [date].Date
        Dim schedule As ISchedule = section.GetScheduleForDate([date])
        OpeningTime = Me.Date.Add(schedule.OpeningTime.TimeOfDay)
        ClosingTime = Me.Date.Add(schedule.ClosingTime.TimeOfDay)
        Dim time As DateTime = OpeningTime
        Do
            For Each t As Table In currentSection.TableCollection
                TimeSlots.Add(New TableSlot(t))
            Next
            time = time.AddMinutes(interval)
        Loop Until time >= ClosingTime
    End Sub
    Private OpeningTime As DateTime
    Private ClosingTime As DateTime
    Private currentSection As Section

End Class

''' <summary>
''' One table's cell in a time slot; Booking stays Nothing while no booking covers that table at
''' that time.
''' </summary>
Public Class TableSlot
    Public StartTime As TimeSpan
    Public EndTime As TimeSpan
    Public Table As Table
    Public Booking As Booking
    Public Sub New(ByVal table As Table)
        Me.Table = table
    End Sub
End Class
