''' <summary>
''' Exercises a section's availability grid. GetDaysAvailability returns a Day whose TimeSlots are
''' keyed by the time as "HH:mm:ss" and whose TableSlots are keyed by the table's Oid string. With a
''' 30-minute interval, a 19:00 booking of 90 minutes holds table A in the 19:00 and 20:00 slots but
''' not at 20:30, where its window ends, and never holds table B. DailyTableSheet, built from a noon
''' time, keeps only the date and holds one slot per table per quarter hour of opening: 13:00 to
''' 23:00 gives 40 quarters, and two tables give 80.
''' </summary>
Public Class TableManagementTests

    Public Sub New()
        Database.Open()
    End Sub

    <Fact>
    Public Sub BookedTableIsTakenForItsTurn()
        Dim section As Section = Database.NewSection()
        section.BookingInterval = 30
        section.Save()
        Dim tableA As New Table
        tableA.Name = "A"
        Dim tableB As New Table
        tableB.Name = "B"
        section.TableCollection.Add(tableA)
        section.TableCollection.Add(tableB)
        tableA.Save()
        tableB.Save()

        ' Wednesday 3 January 2024 at 19:00 for 90 minutes, on table A.
        Dim b As New Booking
        b.Date = New Date(2024, 1, 3)
        b.Time = New Date(2024, 1, 3, 19, 0, 0)
        b.TurnMinutes = 90
        b.Size = 2
        b.Type = Booking.BookingType.Booking
        b.Section = section
        b.Tables.Add(tableA)
        b.Save()

        Dim avail As Day = TableManagement.GetDaysAvailability(section, New Date(2024, 1, 3, 12, 0, 0))

        Assert.True(avail.IsOpen)
        Dim at1900 As TimeSlot = avail.TimeSlots("19:00:00")
        Assert.Same(b, CType(at1900.TableSlots(tableA.Oid.ToString), TableSlot).Booking)
        Assert.Null(CType(at1900.TableSlots(tableB.Oid.ToString), TableSlot).Booking)
        Dim at2000 As TimeSlot = avail.TimeSlots("20:00:00")
        Assert.Same(b, CType(at2000.TableSlots(tableA.Oid.ToString), TableSlot).Booking)
        Dim at2030 As TimeSlot = avail.TimeSlots("20:30:00")
        Assert.Null(CType(at2030.TableSlots(tableA.Oid.ToString), TableSlot).Booking)
    End Sub

    <Fact>
    Public Sub DailyTableSheetHoldsEachTableEachQuarterOfTheDay()
        Dim section As Section = Database.NewSection()
        section.TableCollection.Add(New Table)
        section.TableCollection.Add(New Table)

        ' Wednesday 3 January 2024: open 13:00 to 23:00, 40 quarters for each of the two tables.
        Dim sheet As New DailyTableSheet(section, New Date(2024, 1, 3, 12, 0, 0))

        Assert.Equal(New Date(2024, 1, 3), sheet.Date)
        Assert.Equal(80, sheet.TimeSlots.Count)
    End Sub

End Class
