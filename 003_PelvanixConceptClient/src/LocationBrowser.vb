' Provides a DevExpress popup that shows the repository's locations, outlets and sections as a
' tree for picking one mapping location. Display rebuilds the tree and seeds the selection from
' its first root node. A double-click copies the chosen node's Tag into the owning
' PopupContainerEdit and closes the popup. The SelectedLocation setter searches the built tree by
' OID, so Display must run before it is used.
Imports Pelvanix.Concept
Imports Pelvanix.Concept.Objects

Public Class LocationBrowser
    Inherits DevExpress.XtraEditors.PopupContainerControl
    ''' <summary>
    ''' Fills the popup; each node's Tag holds the Location, Outlet or Section object it shows.
    ''' </summary>
    Public WithEvents TreeView1 As New TreeView
    Public btn As New Button
    Shared IsInit As Boolean
    ''' <summary>
    ''' Set by Display, by a double-click and by SelectSection. The getter converts it to
    ''' IMappingLocation, so a Tag of another type fails when it is read.
    ''' </summary>
    Private SelectedLocationCore As Object

    Public Sub New()
        Me.TreeView1.BorderStyle = BorderStyle.None
        Me.TreeView1.Dock = DockStyle.Fill
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(100, 100)
        Me.Controls.Add(Me.TreeView1)
    End Sub

    Public Property SelectedLocation() As Objects.Mapping.IMappingLocation
        Get
            Return SelectedLocationCore
        End Get
        Set(ByVal Value As Objects.Mapping.IMappingLocation)
            ' Setting to Nothing throws a NullReferenceException when the OID is read, and a
            ' location not present in the tree throws.
            SelectSection(Value)
        End Set
    End Property

    Public Sub Display()
        Me.TreeView1.Nodes.Clear()
        ' And does not short-circuit, so the first location's outlets are counted even when there
        ' is more than one location.
        If Repository.LocationCollection.Count = 1 And _
            CType(Repository.LocationCollection(0), Objects.Mapping.Location).OutletCollection.Count = 1 Then
            DisplaySingleOutlet()
        Else
            DisplayMultiOutlet()
        End If
        ' Expects at least one root node; an empty tree throws here. This also seeds
        ' SelectedLocationCore so the getter has a value before any double-click.
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        SelectedLocationCore = TreeView1.SelectedNode.Tag
    End Sub

    ''' <summary>
    ''' With exactly one outlet, the location level is skipped: the outlet is the only root, and it
    ''' is expanded so its sections show at once.
    ''' </summary>
    Private Sub DisplaySingleOutlet()
        Dim l As Objects.Mapping.Location = CType(Repository.LocationCollection(0), Objects.Mapping.Location)
        Dim [oN] As TreeNode
        Dim sN As TreeNode
        Dim o As Objects.Mapping.Outlet = CType(l.OutletCollection(0), Objects.Mapping.Outlet)
        [oN] = New TreeNode(o.Name)
        [oN].Tag = o
        Me.TreeView1.Nodes.Add([oN])
        Dim s As Objects.Mapping.Section
        For Each s In o.SectionCollection
            sN = New TreeNode(s.Name)
            sN.Tag = s
            [oN].Nodes.Add(sN)
        Next
        [oN].Expand()
    End Sub

    Private Sub DisplayMultiOutlet()
        Dim l As Objects.Mapping.Location
        Dim lN As TreeNode
        Dim [oN] As TreeNode
        Dim sN As TreeNode
        Dim o As Objects.Mapping.Outlet
        Dim s As Objects.Mapping.Section
        For Each l In Repository.LocationCollection
            lN = New TreeNode(l.Name)
            lN.Tag = l
            ' With a single location, lN is never attached, so its TreeView stays Nothing and its
            ' outlets become roots. For example, one location with three outlets gives three root
            ' nodes, while two locations give two roots, each with its outlets as children.
            If Repository.LocationCollection.Count > 1 Then Me.TreeView1.Nodes.Add(lN)
            For Each o In l.OutletCollection
                [oN] = New TreeNode(o.Name)
                [oN].Tag = o
                If lN.TreeView Is Nothing Then
                    Me.TreeView1.Nodes.Add([oN])
                Else
                    lN.Nodes.Add([oN])
                End If
                For Each s In o.SectionCollection
                    sN = New TreeNode(s.Name)
                    sN.Tag = s
                    [oN].Nodes.Add(sN)
                Next
            Next
        Next
        ' The exception raised when no node exists is swallowed here. Display then reads Nodes(0)
        ' again without a guard.
        Try
            TreeView1.SelectedNode = Me.TreeView1.Nodes(0)
        Catch
        End Try

    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Dim node As TreeNode = Me.TreeView1.SelectedNode
        Dim Owner As DevExpress.XtraEditors.PopupContainerEdit = Me.OwnerEdit
        ' The Tag may be a Location, Outlet or Section, so any level can be chosen. A Tag of
        ' Nothing clears the editor and shows the prompt text instead.
        SelectedLocationCore = node.Tag
        If Not SelectedLocation Is Nothing Then
            Owner.EditValue = SelectedLocation
        Else
            Owner.EditValue = Nothing
            Owner.Text = "Select From List"
        End If
        Owner.ClosePopup()
    End Sub

    ''' <summary>
    ''' Depth-first search in node order, comparing OID strings, that returns the first match or
    ''' Nothing. Every visited Tag must implement IMappingLocation, or the CType throws.
    ''' </summary>
    Private Function FindNode(ByVal nodes As TreeNodeCollection, ByVal itemID As String) As TreeNode
        Dim i As Integer
        For i = 0 To nodes.Count - 1
            Dim tn As TreeNode = nodes.Item(i)
            If itemID = (CType(tn.Tag, Objects.Mapping.IMappingLocation)).OID.ToString Then Return tn
            If tn.Nodes.Count > 0 Then
                Dim ftn As TreeNode = FindNode(tn.Nodes, itemID)
                If Not ftn Is Nothing Then Return ftn
            End If
        Next i
        Return Nothing
    End Function

    Public Sub SelectSection(ByVal loc As Objects.Mapping.IMappingLocation)
        Dim tn As TreeNode = FindNode(Me.TreeView1.Nodes, loc.OID.ToString)
        If Not tn Is Nothing Then
            Me.TreeView1.SelectedNode = tn
            SelectedLocationCore = loc
        Else
            ' Throws without changing the current selection or SelectedLocationCore.
            Throw New Exception("Mapping Location not found!")
        End If
    End Sub
End Class
