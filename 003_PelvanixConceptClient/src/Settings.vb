' Edits a three-level hierarchy of locations, their outlets and each outlet's sections held in
' Repository.LocationCollection. ShowLocations fills a locations list and two location combo
' boxes. Picking a location in cmbLocations lists its outlets, while picking one in
' cmbLocations_Section fills cmbOutlets, whose choice in turn lists that outlet's sections. Adds
' and removes change the in-memory collections at once, and removed objects are queued in
' Repository.RemovedObjects. OK writes through Repository.SaveLocations, Cancel reloads the
' collection and empties the removal queue, and several actions first check MainForm.License.Type.
Imports Pelvanix.Concept.Objects.Mapping
Public Class Settings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Hands TabControl1 and the base scaling, wrapped as a callback, to ScaleHoldingPages, so
    ''' scaling of the form runs through that helper rather than directly.
    ''' </summary>
    Protected Overrides Sub ScaleCore(ByVal dx As Single, ByVal dy As Single)
        ScaleHoldingPages(TabControl1, Sub() MyBase.ScaleCore(dx, dy))
    End Sub

    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The combo boxes must be filled before their SelectedIndex is set. The location combo for
        ' sections is set before cmbOutlets, because its EditValueChanged handler is what fills
        ' cmbOutlets.
        ShowLocations()
        cmbLocations.SelectedIndex = 0
        cmbLocations_Section.SelectedIndex = 0
        cmbOutlets.SelectedIndex = 0
    End Sub

#Region "Locations"
    ''' <summary>
    ''' Rebuilds the locations list and both location combo boxes from scratch in the same
    ''' repository order. Add and remove of a location call it again, so all three always show the
    ''' same set.
    ''' </summary>
    Public Sub ShowLocations()
        Me.lvLocations.Clear()
        Me.cmbLocations.Properties.Items.Clear()
        Me.cmbLocations_Section.Properties.Items.Clear()

        Dim ulocation As Location
        For Each ulocation In Repository.LocationCollection
            Dim item As New LocationListItem
            item.Location = ulocation
            item.Text = ulocation.Name
            Me.lvLocations.Items.Add(item)
            Me.cmbLocations.Properties.Items.Add(ulocation)
            Me.cmbLocations_Section.Properties.Items.Add(ulocation)
        Next
        Me.btnLocationAdd.Enabled = True
    End Sub
#End Region

#Region "Shell Controller Implementation"
    Private Sub cmbLocations_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocations.EditValueChanged
        ' The selected combo item is the Location object itself, because ShowLocations adds
        ' Location instances to the combo rather than their names.
        Dim cLocation As Location = Me.cmbLocations.SelectedItem
        ' Clearing the outlets list also drops any outlet selection, so the outlet buttons keep
        ' whatever state they had until lvOutlets raises its next selection change.
        lvOutlets.Clear()
        Dim I As Integer
        For I = 0 To cLocation.OutletCollection.Count - 1
            Dim uOutlet As Outlet = cLocation.OutletCollection.Object(I)
            Dim item As New OutletListItem
            item.Outlet = uOutlet
            item.Text = uOutlet.Name
            Me.lvOutlets.Items.Add(item)
        Next
        Me.btnOutletAdd.Enabled = True
    End Sub

    Private Sub cmbOutlets_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOutlets.EditValueChanged
        Dim cOutlet As Outlet = Me.cmbOutlets.SelectedItem
        lvSections.Clear()
        Dim I As Integer
        For I = 0 To cOutlet.SectionCollection.Count - 1
            Dim uSection As Section = cOutlet.SectionCollection.Object(I)
            Dim item As New SectionListItem
            item.Section = uSection
            item.Text = uSection.Name
            Me.lvSections.Items.Add(item)
        Next
        Me.btnSectionAdd.Enabled = True

        ' After the sections list is cleared nothing is selected, so this call disables the
        ' section Properties and Remove buttons, which would otherwise still point at a section
        ' from the previous outlet.
        lvSections_SelectedIndexChanged(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Only refills cmbOutlets. The sections list stays as it is until an outlet is chosen in
    ''' cmbOutlets.
    ''' </summary>
    Private Sub cmbLocations_Section_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocations_Section.EditValueChanged
        Dim cLocation As Location = Me.cmbLocations_Section.SelectedItem
        Me.cmbOutlets.Properties.Items.Clear()

        Dim I As Integer
        For I = 0 To cLocation.OutletCollection.Count - 1
            Dim uOutlet As Outlet = cLocation.OutletCollection.Object(I)

            Me.cmbOutlets.Properties.Items.Add(uOutlet)
        Next
    End Sub

    Private Sub lvSections_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSections.SelectedIndexChanged
        ' Properties and Remove act on SelectedItems(0), so they are enabled only when exactly one
        ' section is selected.
        If Me.lvSections.SelectedItems.Count = 1 Then
            Me.btnSectionProperties.Enabled = True
            Me.btnSectionRemove.Enabled = True
        Else
            Me.btnSectionProperties.Enabled = False
            Me.btnSectionRemove.Enabled = False
        End If
    End Sub

    Private Sub lvOutlets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvOutlets.SelectedIndexChanged
        Dim cOutlet As Objects.Mapping.Outlet
        Try
            ' SelectedItems(0) throws when nothing is selected. The Catch treats that case as "no
            ' outlet" and disables both buttons.
            cOutlet = CType(Me.lvOutlets.SelectedItems(0), OutletListItem).Outlet
        Catch
            Me.btnOutletProperties.Enabled = False
            Me.btnOutletRemove.Enabled = False
            Exit Sub
        End Try
        Me.btnOutletProperties.Enabled = True
        ' An outlet can be removed only while it has no sections, so the user must delete its
        ' sections first. For example, an outlet with 2 sections keeps Remove disabled.
        If cOutlet.SectionCollection.Count = 0 Then
            Me.btnOutletRemove.Enabled = True
        Else
            Me.btnOutletRemove.Enabled = False
        End If
    End Sub

    Private Sub lvLocations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLocations.SelectedIndexChanged
        Dim cLocation As Location
        Try
            cLocation = CType(Me.lvLocations.SelectedItems(0), LocationListItem).Location
        Catch
            Me.btnLocationProperties.Enabled = False
            Me.btnLocationRemove.Enabled = False
            Exit Sub
        End Try
        Me.btnLocationProperties.Enabled = True
        ' The same rule applies one level up: a location with any outlets cannot be removed until
        ' all of its outlets are gone.
        If cLocation.OutletCollection.Count = 0 Then
            Me.btnLocationRemove.Enabled = True
        Else
            Me.btnLocationRemove.Enabled = False
        End If
    End Sub

    Private Sub lvSections_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSections.DoubleClick
        ' Double-clicking routes to the Properties handler, whose own Try/Catch returns quietly if
        ' the click left no item selected.
        btnSectionProperties_Click(Me, New System.EventArgs)
    End Sub

    Private Sub lvOutlets_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvOutlets.DoubleClick
        btnOutletProperties_Click(Me, New System.EventArgs)
    End Sub

    Private Sub lvLocations_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLocations.DoubleClick
        btnLocationProperties_Click(Me, New System.EventArgs)
    End Sub

    Private Sub btnOutletAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutletAdd.Click
        ' check for Licensing limitations
        If MainForm.License.Type = "Express" Then
            ShowLicensingLimitationMessage("Professional")
            Exit Sub
        End If

        ' The new outlet goes under the location chosen in the outlets combo, not the one in the
        ' sections combo.
        Dim rLocation As Location = Me.cmbLocations.SelectedItem
        Dim uOutlet As New Outlet("New Outlet")
        uOutlet.ParentLocation = rLocation

        ' Create seven days of default schedule
        Dim startHour As DateTime = DateTime.Parse("9:00 AM")
        Dim endHour As DateTime = DateTime.Parse("9:00 PM")

        'Monday
        Dim mondaySchedule As New RegularSchedule("Monday", 1, True, True, startHour, endHour, Nothing, uOutlet)
        'Tuesday
        Dim tuesdaySchedule As New RegularSchedule("Tuesday", 2, True, True, startHour, endHour, Nothing, uOutlet)
        'Wednesday
        Dim wednesdaySchedule As New RegularSchedule("Wednesday", 3, True, True, startHour, endHour, Nothing, uOutlet)
        'Thursday
        Dim thursdaySchedule As New RegularSchedule("Thursday", 4, True, True, startHour, endHour, Nothing, uOutlet)
        'Friday
        Dim fridaySchedule As New RegularSchedule("Friday", 5, True, True, startHour, endHour, Nothing, uOutlet)
        'Saturday
        Dim saturdaySchedule As New RegularSchedule("Saturday", 6, True, True, startHour, endHour, Nothing, uOutlet)
        'Sunday
        Dim sundaySchedule As New RegularSchedule("Sunday", 7, True, True, startHour, endHour, Nothing, uOutlet)

        ' Each day gets its number, 1 for Monday through 7 for Sunday, and points back to the new
        ' outlet through its last constructor argument.
        uOutlet.RegularSchedule.Add(mondaySchedule)
        uOutlet.RegularSchedule.Add(tuesdaySchedule)
        uOutlet.RegularSchedule.Add(wednesdaySchedule)
        uOutlet.RegularSchedule.Add(thursdaySchedule)
        uOutlet.RegularSchedule.Add(fridaySchedule)
        uOutlet.RegularSchedule.Add(saturdaySchedule)
        uOutlet.RegularSchedule.Add(sundaySchedule)

        ' Each schedule is saved straight away, so these calls take effect before OK is pressed.
        mondaySchedule.Save()
        tuesdaySchedule.Save()
        wednesdaySchedule.Save()
        thursdaySchedule.Save()
        fridaySchedule.Save()
        saturdaySchedule.Save()
        sundaySchedule.Save()

        rLocation.OutletCollection.Add(uOutlet)

        ' Only lvOutlets gets the new outlet. cmbOutlets in the sections area is refilled only
        ' when cmbLocations_Section changes.
        Dim litem As New OutletListItem
        litem.Text = uOutlet.Name
        litem.Outlet = uOutlet
        Me.lvOutlets.Items.Add(litem)
    End Sub

    Private Sub btnLocationAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocationAdd.Click
        ' check for Licensing limitations
        If MainForm.License.Type <> "Enterprise" Then
            ShowLicensingLimitationMessage("Enterprise")
            Exit Sub
        End If

        Dim rLocation As New Location("New Location")
        ' The location joins the repository collection in memory. ShowLocations then rebuilds the
        ' list and combos so they include it.
        Repository.LocationCollection.Add(rLocation)
        ShowLocations()
    End Sub
    Private Sub btnSectionAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSectionAdd.Click
        Dim rOutlet As Outlet = Me.cmbOutlets.SelectedItem
        Dim uSection As New Section("New Section")
        uSection.ParentOutlet = rOutlet
        ' set default schedule
        uSection.SetDefaultSchedule()
        Dim secf As New SectionSettings
        secf.Section = uSection
        ' The section joins its outlet's collection and the list only when the dialog returns OK;
        ' on any other result the section, stored with its default schedules, is deleted.
        If secf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            rOutlet.SectionCollection.Add(uSection)
            Dim litem As New SectionListItem
            litem.Text = uSection.Name
            litem.Section = uSection
            Me.lvSections.Items.Add(litem)
        Else
            uSection.Delete()
        End If
    End Sub

    Private Sub btnSectionRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSectionRemove.Click
        ' The Remove button is enabled only with exactly one section selected, so index 0 is that
        ' section.
        Dim cSection As Section = CType(lvSections.SelectedItems(0), SectionListItem).Section

        Dim Message As String = "Deleting a section may orphan any reservations " + _
        "created in that section. Are you sure that you want to delete " + cSection.Name + " ?"
        ' delete prompt and if returns true do deletion, else cancel delete
        Dim result As DialogResult = MessageBox.Show(Message, "Delete Section?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            Dim rOutlet As Outlet = cSection.ParentOutlet
            ' The section leaves its parent outlet's collection now and is queued in
            ' RemovedObjects. btnCancel_Click clears that queue and reloads the collection.
            rOutlet.SectionCollection.Remove(cSection)
            Repository.RemovedObjects.Add(cSection)
            ' Removing the list item leaves no section selected.
            lvSections.Items.Remove(lvSections.SelectedItems(0))
        End If
    End Sub
    Private Sub btnOutletRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutletRemove.Click
        ' check for Licensing limitations
        If MainForm.License.Type = "Express" Then
            ShowLicensingLimitationMessage("Professional")
            Exit Sub
        End If

        ' Remove is enabled only when this outlet has no sections, so no section is removed along
        ' with it.
        Dim cOutlet As Outlet = CType(lvOutlets.SelectedItems(0), OutletListItem).Outlet

        Dim Message As String = "Are you sure that you want to delete " + cOutlet.Name + " ?"
        ' delete prompt and if returns true do deletion, else cancel delete
        Dim result As DialogResult = MessageBox.Show(Message, "Delete Outlet?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            Dim rLocation As Location = cOutlet.ParentLocation
            ' The parent comes from the outlet's ParentLocation, not from cmbLocations, so the
            ' outlet is removed from the collection that holds it.
            rLocation.OutletCollection.Remove(cOutlet)
            Repository.RemovedObjects.Add(cOutlet)
            Me.lvOutlets.Items.Remove(lvOutlets.SelectedItems(0))
        End If
    End Sub
    Private Sub btnLocationRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocationRemove.Click
        ' check for Licensing limitations
        If MainForm.License.Type = "Express" Then
            ShowLicensingLimitationMessage("Enterprise")
            Exit Sub
        End If

        Dim cLocation As Location = CType(lvLocations.SelectedItems(0), LocationListItem).Location

        Dim Message As String = "Are you sure that you want to delete " + cLocation.Name + " ?"
        ' delete prompt
        Dim result As DialogResult = MessageBox.Show(Message, "Delete Location?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            ' Location removal works on the repository collection directly. ShowLocations then
            ' rebuilds all three location views from what remains.
            Repository.LocationCollection.Remove(cLocation)
            Repository.RemovedObjects.Add(cLocation)
            ShowLocations()
        End If
    End Sub
    Private Sub btnLocationProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocationProperties.Click
        ' check for Licensing limitations
        Try
            ' The cast fails when nothing is selected, and the Catch then returns before any
            ' message is shown.
            Dim cLocation As Location = CType(lvLocations.SelectedItems(0), LocationListItem).Location
            ShowLicensingLimitationMessage("Enterprise")
        Catch
            Exit Sub
        End Try

        Me.Cursor = Cursors.WaitCursor
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub btnOutletProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutletProperties.Click
        ' Opens OutletSettings modally on the selected outlet. When it closes, the list item text
        ' is refreshed from the outlet's name, since the dialog may have renamed it.
        Dim cOutlet As Objects.Mapping.Outlet
        Try
            cOutlet = CType(lvOutlets.SelectedItems(0), OutletListItem).Outlet
        Catch
            Exit Sub
        End Try

        Me.Cursor = Cursors.WaitCursor
        Dim dialog As New OutletSettings
        dialog.Outlet = cOutlet
        dialog.ShowDialog(Me)

        ' The text is refreshed whatever result the dialog returns.
        CType(lvOutlets.SelectedItems(0), OutletListItem).Text = cOutlet.Name

        Me.Cursor = Cursors.Default
    End Sub
    Private Sub btnSectionProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSectionProperties.Click
        Dim cSection As Section
        Try
            ' Mirrors the outlet Properties handler: with no selection the cast throws and the
            ' handler returns.
            cSection = CType(lvSections.SelectedItems(0), SectionListItem).Section
        Catch
            Exit Sub
        End Try
        Me.Cursor = Cursors.WaitCursor
        Dim setf As New SectionSettings
        setf.Section = cSection
        setf.ShowDialog(Me)
        ' Copies the possibly edited name back into the list row after the dialog closes.
        CType(lvSections.SelectedItems(0), SectionListItem).Text = cSection.Name
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Licensing Limitation Messaging"
    Private Sub ShowLicensingLimitationMessage(ByVal edition As String)
        ' Builds the text from the current license type and the edition the caller names, so each
        ' caller chooses which upgrade to suggest.
        MessageBox.Show("This feature is not supported with the " + MainForm.License.Type + " Edition of Pelvanix Concept. Please contact the Pelvanix Sales Team [sales@vendor.example] for information about upgrading to the " + edition.ToString + " Edition.", "Licensing Limitation", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region


    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Setting DialogResult closes the modal form; if saving throws, the error is shown and the
        ' dialog stays open with the edits, to be saved again or cancelled.
        Try
            Repository.SaveLocations()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' The message box shows the full exception text, including the stack trace.
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' On a modal form, setting DialogResult closes it only after this handler returns, so the
        ' reload and clear below still run first.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Reload undoes the in-memory adds, renames and removals. Clearing RemovedObjects keeps
        ' the objects removed in this session from being deleted by a later save.
        Repository.LocationCollection.Reload()
        Repository.RemovedObjects.Clear()
    End Sub
End Class
