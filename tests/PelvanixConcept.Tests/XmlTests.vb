''' <summary>
''' Round-trips objects through their XML form. A saved guest with names, member number, points,
''' note, family fields, an address and an amount spent of 12.5 is written with ToXml and rebuilt
''' through the Guest constructor that takes XML, both under de-DE, so a number format tied to the
''' culture would show as a changed AmountSpent. The earlier culture is put back in Finally so later
''' tests on the thread keep theirs. The venue test adds, without saving, a booking interval, turn
''' time, a table, an outlet-level closing holiday and an unnamed second section, then exports the
''' whole location and imports it into a new Location. The import must keep names, both sections in
''' order, the section's settings, seven schedules and one table, Wednesday's 13:00 opening and the
''' holiday closure.
''' </summary>
Public Class XmlTests

    Public Sub New()
        Database.Open()
    End Sub

    <Fact>
    Public Sub GuestRoundTrip()
        Dim guest As New Guest
        guest.Title = "Ms"
        guest.FirstName = "Ada"
        guest.LastName = "Lovelace"
        guest.DisplayAs = "Lovelace, Ada"
        guest.MemberNumber = "240103120000"
        guest.PointsTotal = 40
        guest.Note = "Window table"
        guest.SpouseName = "William"
        guest.Children = "Byron"
        guest.AmountSpent = 12.5
        Dim address As New Address
        address.Street = "1 Main Street"
        guest.AddressCollection.Add(address)
        guest.Save()

        ' Written and read back where the decimal separator is a comma.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim copy As Guest
        Try
            copy = New Guest(guest.ToXml())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try

        Assert.Equal(guest.Oid, copy.Oid)
        Assert.Equal(guest.FullName(), copy.FullName())
        Assert.Equal("Lovelace, Ada", copy.DisplayAs)
        Assert.Equal("240103120000", copy.MemberNumber)
        Assert.Equal(40, copy.PointsTotal)
        Assert.Equal("Window table", copy.Note)
        Assert.Equal("William", copy.SpouseName)
        Assert.Equal("Byron", copy.Children)
        Assert.Equal(12.5, copy.AmountSpent)
    End Sub

    <Fact>
    Public Sub VenueRoundTripKeepsSchedules()
        Dim section As Section = Database.NewSection()
        section.BookingInterval = 30
        section.TurnTime = 120
        Dim t10 As New Table
        t10.Name = "10"
        t10.Capacity = 4
        section.TableCollection.Add(t10)
        Dim christmas As New HolidaySchedule
        christmas.Date = New Date(2024, 12, 25)
        christmas.IsOpen = False
        section.ParentOutlet.HolidaySchedule.Add(christmas)
        ' A section without a name keeps none, whatever its tables are called.
        Dim unnamed As New Section()
        Dim t11 As New Table
        t11.Name = "11"
        unnamed.TableCollection.Add(t11)
        section.ParentOutlet.SectionCollection.Add(unnamed)

        ' File > Export, then Import Configuration Settings
        Dim imported As New Location
        imported.FromXml(section.ParentOutlet.ParentLocation.ToXml())

        Assert.Equal("Main Location", imported.Name)
        Dim outlet As Outlet = imported.OutletCollection(0)
        Assert.Equal("My Restaurant", outlet.Name)
        Assert.Equal(7, outlet.RegularSchedule.Count)
        Assert.Equal(2, outlet.SectionCollection.Count)
        Dim s As Section = outlet.SectionCollection(0)
        Assert.Equal("Dining Room", s.Name)
        Assert.Equal(30, s.BookingInterval)
        Assert.Equal(120, s.TurnTime)
        Assert.Equal(7, s.RegularSchedule.Count)
        Assert.Equal(1, s.TableCollection.Count)
        Assert.Equal(13, s.GetScheduleForDate(New Date(2024, 1, 3)).OpeningTime.Hour)
        Assert.False(s.GetScheduleForDate(New Date(2024, 12, 25, 19, 0, 0)).IsOpen)
        Assert.True(String.IsNullOrEmpty(CType(outlet.SectionCollection(1), Section).Name))
    End Sub

End Class
