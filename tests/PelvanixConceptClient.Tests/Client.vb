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

    ''' <summary>
    ''' MainForm as its constructor makes it from the line after LicenseManager.Validate on (the
    ''' licensing stand-in refuses every licence): the designer, the modules and the actions, with the
    ''' handlers of its own Load and Closing that the constructor joins.
    ''' </summary>
    Public Function BehindTheCheck() As MainForm
        MainForm.License = New Xheo.Licensing.ExtendedLicense("Enterprise", "Test User", "Test Organization")
        Dim shell As MainForm = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(MainForm)), MainForm)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(shell, Nothing)
        AddHandler shell.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), shell, "MainForm_Load"), EventHandler)
        AddHandler shell.Closing, CType([Delegate].CreateDelegate(GetType(ComponentModel.CancelEventHandler), shell, "MainForm_Closing"), ComponentModel.CancelEventHandler)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(MainForm).GetProperty("popupLocationBrowser", flags).SetValue(shell, New LocationBrowser, Nothing)
        GetType(MainForm).GetMethod("InitializeComponent", flags).Invoke(shell, Nothing)
        ModuleInfoCollection.Add("Concept Today", GetType(HomePage))
        ModuleInfoCollection.Add("Guest Explorer", GetType(GuestExplorer))
        ModuleInfoCollection.Add("Booking Explorer", GetType(BookingExplorer))
        GetType(MainForm).GetMethod("RegisterModules", flags).Invoke(shell, Nothing)
        GetType(MainForm).GetMethod("RegisterActions", flags).Invoke(shell, Nothing)
        ModuleInfoCollection.ShowModule(ModuleInfoCollection.Instance(0), shell.pnlWorkingArea)
        Return shell
    End Function
End Module
