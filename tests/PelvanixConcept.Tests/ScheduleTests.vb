''' <summary>
''' Checks how a section with the default week resolves a date's schedule, on the venue from
''' Database.NewSection where weekday n (Monday 1) opens at 10+n hours: Wednesday gives 13 and
''' Sunday 17, at any hour of the date passed. The outlet itself must hold all seven weekdays. A
''' closing holiday added to the outlet closes its date at 18:30, while the next day stays open.
''' </summary>
Public Class ScheduleTests

    Public Sub New()
        Database.Open()
    End Sub

    <Fact>
    Public Sub WeekdayGetsItsOwnHours()
        Dim section As Section = Database.NewSection()

        ' 3 January 2024 is a Wednesday, 7 January a Sunday.
        Assert.Equal(13, section.GetScheduleForDate(New Date(2024, 1, 3, 18, 30, 0)).OpeningTime.Hour)
        Assert.Equal(17, section.GetScheduleForDate(New Date(2024, 1, 7)).OpeningTime.Hour)
        ' The section's default week is stored with the section, not with the outlet.
        Dim outletWeek As New XPCollection(GetType(RegularSchedule), _
            New BinaryOperator("Outlet", section.ParentOutlet, BinaryOperatorType.Equal))
        Assert.Equal(7, outletWeek.Count)
    End Sub

    <Fact>
    Public Sub HolidayAppliesAllDay()
        Dim section As Section = Database.NewSection()
        Dim christmas As New HolidaySchedule
        christmas.Name = "Christmas"
        christmas.Date = New Date(2024, 12, 25)
        christmas.IsOpen = False
        section.ParentOutlet.HolidaySchedule.Add(christmas)
        christmas.Save()

        Assert.False(section.GetScheduleForDate(New Date(2024, 12, 25, 18, 30, 0)).IsOpen)
        Assert.True(section.GetScheduleForDate(New Date(2024, 12, 26, 18, 30, 0)).IsOpen)
    End Sub

End Class
