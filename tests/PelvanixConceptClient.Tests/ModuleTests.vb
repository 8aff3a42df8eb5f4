''' <summary>
''' The module framework as MainForm joins it: the three modules shown in the working-area panel,
''' and the shell's commands routed to the current module.
''' </summary>
Public Class ModuleTests

    ''' <summary>
    ''' Modules live as long as their ModuleInfo, so one working area serves every test.
    ''' </summary>
    Private Shared form As Form
    Private Shared panel As MyPanel
    Private Shared items As Hashtable

    Public Sub New()
        Client.Start()
        If form Is Nothing Then
            ModuleInfoCollection.Add("Concept Today", GetType(HomePage))
            ModuleInfoCollection.Add("Guest Explorer", GetType(GuestExplorer))
            ModuleInfoCollection.Add("Booking Explorer", GetType(BookingExplorer))
            ' The shell's commands, registered before any module exists, as MainForm's constructor does.
            items = New Hashtable
            For Each key As String In New String() {"GuestNew", "GuestLookup", "BookingNew", "BookingDate", "BookingDate2"}
                If key.StartsWith("BookingDate") Then items(key) = New BarEditItem Else items(key) = New BarButtonItem
                Actions.RegisterAction(key, New BarItemAction(items(key)))
            Next
            form = New Form
            panel = New MyPanel
            panel.Dock = DockStyle.Fill
            form.Controls.Add(panel)
            form.Show()
        End If
    End Sub

    Private Function Show(ByVal name As String) As BaseModule
        ModuleInfoCollection.ShowModule(ModuleInfoCollection.Instance(name), panel)
        Application.DoEvents()
        Return ModuleInfoCollection.CurrentModuleInfo.Module
    End Function

    <Fact()> Public Sub EachModuleIsShownInThePanel()
        For Each name As String In New String() {"Concept Today", "Guest Explorer", "Booking Explorer"}
            Dim m As BaseModule = Show(name)
            Assert.Same(panel, m.Parent)
            Assert.True(m.Visible, name)
            Assert.Equal(DockStyle.Fill, m.Dock)
        Next
    End Sub

    <Fact()> Public Sub ActionReachesTheCurrentModuleAndUnsupportedOnesAreHidden()
        Dim explorer As GuestExplorer = CType(Show("Guest Explorer"), GuestExplorer)
        Assert.Equal(BarItemVisibility.Always, CType(items("GuestLookup"), BarItem).Visibility)
        Assert.Equal(BarItemVisibility.Never, CType(items("BookingDate"), BarItem).Visibility)
        Dim shown As Boolean = explorer.dockSearch.DockWindowVisible
        Actions.PerformAction(explorer.Actions("GuestLookup"), items("GuestLookup"), EventArgs.Empty)
        Assert.NotEqual(shown, explorer.dockSearch.DockWindowVisible)

        ' The booking explorer supports the dates but hides the second one in its single-day view;
        ' the guest lookup it does not support is hidden and no longer reaches the guest explorer.
        Show("Booking Explorer")
        Assert.Equal(BarItemVisibility.Always, CType(items("BookingDate"), BarItem).Visibility)
        Assert.Equal(BarItemVisibility.Never, CType(items("BookingDate2"), BarItem).Visibility)
        Assert.Equal(BarItemVisibility.Never, CType(items("GuestLookup"), BarItem).Visibility)
        Actions.PerformAction(explorer.Actions("GuestLookup"), items("GuestLookup"), EventArgs.Empty)
        Assert.NotEqual(shown, explorer.dockSearch.DockWindowVisible)
    End Sub

End Class
