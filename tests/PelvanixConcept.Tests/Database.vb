<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the mapper's default session at a fresh database on the SQL Server stand-in (port from
''' SQLSERVER_PORT), as MainForm_Load does with the connection string of Config/Client.xml.
''' </summary>
Module Database
    Public ConnectionString As String

    Public Sub Open()
        If ConnectionString IsNot Nothing Then Return
        ConnectionString = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=Pelvanix004_{1:N};User ID=sa;Password=sa;Pooling=false", _
            Environment.GetEnvironmentVariable("SQLSERVER_PORT"), Guid.NewGuid())
        Session.DefaultSession.ConnectionString = ConnectionString
        Session.DefaultSession.AutoCreateOption = AutoCreateOption.DatabaseAndSchema
    End Sub

    ''' <summary>
    ''' A venue as MainForm seeds it: an outlet open every day, each weekday with its own opening
    ''' hour (Monday 11:00 ... Sunday 17:00, closing 23:00), and a section with the default
    ''' (disabled) week, so the outlet's hours apply.
    ''' </summary>
    Public Function NewSection() As Section
        Dim location As New Location("Main Location")
        Dim outlet As New Outlet("My Restaurant")
        location.OutletCollection.Add(outlet)
        For day As Integer = 1 To 7
            Dim schedule As New RegularSchedule(WeekdayName(day, False, FirstDayOfWeek.Monday), day, True, True, _
                Date.Today.AddHours(10 + day), Date.Today.AddHours(23), Nothing, outlet)
            outlet.RegularSchedule.Add(schedule)
            schedule.Save()
        Next
        Dim section As New Section("Dining Room")
        outlet.SectionCollection.Add(section)
        section.SetDefaultSchedule()
        section.Save()
        Return section
    End Function
End Module
