<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the client behind its licence check: the licence of the edition under test, and the
''' mapper's default session on the SQL Server stand-in with the connection string of
''' Config/Client.xml (port from SQLSERVER_PORT), loaded as MainForm_Load loads it.
''' </summary>
Module Client
    Private started As Boolean

    Public Sub Start(Optional ByVal edition As String = "Enterprise")
        MainForm.License = New Xheo.Licensing.ExtendedLicense(edition, "Test User", "Test Organization")
        If started Then Return
        Dim config As New System.Xml.XmlDocument
        config.Load(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Config/Client.xml"))
        Dim port As String = Environment.GetEnvironmentVariable("SQLSERVER_PORT")
        DevExpress.Xpo.Session.DefaultSession.ConnectionString = config.SelectSingleNode("//DatabaseConnectionString").InnerText.Replace(",14330;", "," & port & ";")
        DevExpress.Xpo.Session.DefaultSession.AutoCreateOption = DevExpress.Xpo.AutoCreateOption.DatabaseAndSchema
        Repository.LoadGuests()
        Repository.LoadLocations()
        Repository.BookingStatusCollection = New DevExpress.Xpo.XPCollection(GetType(Pelvanix.Concept.Objects.Bookings.BookingStatus))
        started = True
    End Sub
End Module
