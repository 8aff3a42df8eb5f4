''' <summary>
''' Shared, application-wide XPO collections of guests and locations, together with the save and
''' clear logic for the location tree. LoadGuests and LoadLocations build the collections.
''' LoadLocations must run before SaveLocations or ClearLocations, which walk LocationCollection.
''' SaveLocations first deletes what the Settings dialogs put in RemovedObjects and then saves the
''' tree. ClearLocations deletes the whole tree, purges it and reloads.
''' </summary>
Public Class Repository

    ''' <summary>
    ''' Replaced on each LoadGuests call, with guests sorted by DisplayAs.
    ''' </summary>
    Public Shared Property GuestCollection() As DevExpress.Xpo.XPCollection
    Public Shared GuestDataAdapter As DevExpress.Xpo.XtraData.XpoXtraDataAdapter
    Public Shared BookingStatusCollection As DevExpress.Xpo.XPCollection
    Public Shared LocationCollection As DevExpress.Xpo.XPCollection
    ''' <summary>
    ''' Locations, outlets, sections, tables and holidays taken out in the Settings dialogs;
    ''' SaveLocations deletes them with their children.
    ''' </summary>
    Public Shared RemovedObjects As New ArrayList

    Public Shared Sub LoadGuests()

        GuestCollection = New DevExpress.Xpo.XPCollection(GetType(Objects.Guests.Guest))
        GuestCollection.Sorting.Add(New DevExpress.Xpo.SortProperty("DisplayAs", DevExpress.Xpo.SortingDirection.Ascending))
        ' The adapter wraps the collection that was just sorted, so bound controls see guests in
        ' DisplayAs order.
        GuestDataAdapter = New DevExpress.Xpo.XtraData.XpoXtraDataAdapter(GuestCollection)

    End Sub

    Public Shared Sub LoadLocations()

        Dim sortLocationCode As New DevExpress.Xpo.SortProperty("Name", DevExpress.Xpo.SortingDirection.Ascending)
        ' A Nothing criteria puts no filter on the collection, so every Location is loaded, sorted
        ' by Name.
        LocationCollection = New DevExpress.Xpo.XPCollection(GetType(Objects.Mapping.Location), Nothing, sortLocationCode)

    End Sub

    ''' <summary>
    ''' Deletes the removed objects, then saves each level before its children: location, then
    ''' outlet, section, table, with the weekly and holiday schedules of outlets and sections.
    ''' </summary>
    Public Shared Sub SaveLocations()

        Dim location As Objects.Mapping.Location
        Dim outlet As Objects.Mapping.Outlet
        Dim section As Objects.Mapping.Section
        Dim table As Objects.Mapping.Table


        For Each removed As DevExpress.Xpo.XPBaseObject In RemovedObjects
            DeleteWithChildren(removed)
        Next
        ' The list is cleared after the deletes, so a second SaveLocations does not delete the
        ' same objects again.
        RemovedObjects.Clear()

        For Each location In LocationCollection

            location.Save()

            For Each outlet In location.OutletCollection

                outlet.Save()
                ' Both collections pass through the ParamArray, and the weekly schedule is saved
                ' before the holiday one.
                SaveSchedules(outlet.RegularSchedule, outlet.HolidaySchedule)

                For Each section In outlet.SectionCollection

                    section.Save()
                    SaveSchedules(section.RegularSchedule, section.HolidaySchedule)

                    For Each table In section.TableCollection

                        table.Save()

                    Next

                Next

            Next

        Next


    End Sub

    ''' <summary>
    ''' Deletes a removed object with its children before it, as ClearLocations does: a section's
    ''' schedules and tables, an outlet's schedules (Settings removes only outlets without sections
    ''' and locations without outlets).
    ''' </summary>
    Private Shared Sub DeleteWithChildren(ByVal removed As DevExpress.Xpo.XPBaseObject)
        ' The children are copied into a separate list first, so the delete loop does not walk a
        ' collection that the deletes may change.
        Dim children As New ArrayList
        If TypeOf removed Is Objects.Mapping.Outlet Then
            Dim o As Objects.Mapping.Outlet = CType(removed, Objects.Mapping.Outlet)
            children.AddRange(o.HolidaySchedule)
            children.AddRange(o.RegularSchedule)
        ElseIf TypeOf removed Is Objects.Mapping.Section Then
            Dim s As Objects.Mapping.Section = CType(removed, Objects.Mapping.Section)
            children.AddRange(s.HolidaySchedule)
            children.AddRange(s.RegularSchedule)
            children.AddRange(s.TableCollection)
        End If
        For Each child As DevExpress.Xpo.XPBaseObject In children
            child.Delete()
        Next
        removed.Delete()
    End Sub

    ''' <summary>
    ''' Saves the weekly and holiday schedules of an outlet or a section.
    ''' </summary>
    Private Shared Sub SaveSchedules(ByVal ParamArray schedules() As DevExpress.Xpo.XPCollection)
        For Each collection As DevExpress.Xpo.XPCollection In schedules
            For Each schedule As DevExpress.Xpo.XPBaseObject In collection
                schedule.Save()
            Next
        Next
    End Sub

    Public Shared Sub ClearLocations()

        ' VB works out the loop bound once, and each pass takes item 0 and removes it. With 3
        ' locations, y runs 0 to 2 and removes the head three times, emptying the list. Every
        ' nested loop below follows this pattern.
        For y As Integer = 0 To LocationCollection.Count - 1
            Dim l As Objects.Mapping.Location = LocationCollection(0)
            For x As Integer = 0 To l.OutletCollection.Count - 1
                Dim o As Objects.Mapping.Outlet = l.OutletCollection(0)
                For iHolidaySched As Integer = 0 To o.HolidaySchedule.Count - 1
                    Dim hs As Objects.Mapping.HolidaySchedule = o.HolidaySchedule(0)
                    ' Each child is taken out of its parent's collection, marked deleted, then
                    ' saved so the deletion is persisted.
                    o.HolidaySchedule.Remove(hs)
                    hs.Delete()
                    hs.Save()
                Next
                For i As Integer = 0 To o.RegularSchedule.Count - 1
                    Dim ors As Objects.Mapping.RegularSchedule = o.RegularSchedule(0)
                    o.RegularSchedule.Remove(ors)
                    ors.Delete()
                    ors.Save()
                Next
                For y2 As Integer = 0 To o.SectionCollection.Count - 1
                    Dim s As Objects.Mapping.Section = o.SectionCollection(0)
                    For iHolidaySched As Integer = 0 To s.HolidaySchedule.Count - 1
                        Dim hs As Objects.Mapping.HolidaySchedule = s.HolidaySchedule(0)
                        s.HolidaySchedule.Remove(hs)
                        hs.Delete()
                        hs.Save()
                    Next
                    For i3 As Integer = 0 To s.RegularSchedule.Count - 1
                        Dim rs As Objects.Mapping.RegularSchedule = s.RegularSchedule(0)
                        s.RegularSchedule.Remove(rs)
                        rs.Delete()
                        rs.Save()
                    Next

                    For x2 As Integer = 0 To s.TableCollection.Count - 1
                        Dim t As Objects.Mapping.Table = s.TableCollection(0)
                        s.TableCollection.Remove(t)
                        t.Delete()
                        t.Save()
                    Next
                    ' A section is removed only after its schedules and tables, and an outlet only
                    ' after its sections.
                    o.SectionCollection.Remove(s)
                    s.Delete()
                    s.Save()
                Next
                l.OutletCollection.Remove(o)
                o.Delete()
                o.Save()
            Next
            LocationCollection.Remove(l)
            l.Delete()
            l.Save()
        Next

        ' Objects marked deleted in the default session are purged from storage here, after every
        ' level has been deleted and saved.
        DevExpress.Xpo.Session.DefaultSession.PurgeDeletedObjects()
        ' The reload replaces LocationCollection with a new collection read from storage.
        LoadLocations()

    End Sub

End Class
