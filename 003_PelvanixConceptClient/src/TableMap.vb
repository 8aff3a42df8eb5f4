Imports Pelvanix.Concept.Objects
Imports System.Xml.Serialization
Imports System.Xml

Public Class TableMap

#Region " Private fields"
    ''' <summary>
    ''' Holds Mapping.Location objects keyed for sorted order; it is filled by LoadFromXML and read
    ''' by index in LoadTreeview.
    ''' </summary>
    Private Locations As SortedList
    ''' <summary>
    ''' Running position that DisplaySection moves by 40 on each axis for every table; nothing here
    ''' resets it between calls.
    ''' </summary>
    Private Pt As Point
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub LoadFromXML()
        Try
            ' Tables.xml is expected in the application's startup folder.
            Dim reader As New XmlTextReader(Application.StartupPath & "\Tables.xml")
            Dim serializer As New XmlSerializer(Locations.GetType)

            ' The deserialized list replaces the whole Locations collection.
            Locations = CType(serializer.Deserialize(reader), SortedList)
            reader.Close()
            LoadTreeview()

            ' Shows the first section of the first outlet of the first location; if any of these
            ' levels is empty, the exception goes to the handler below.
            DisplaySection(Locations.GetByIndex(0).OutletCollection.Object(0).SectionCollection.Object(0))
        Catch ex As Exception
            ' Any failure in reading, parsing or display ends in a message box with the full
            ' exception text, and nothing is rethrown.
            MsgBox(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Builds location, outlet and section levels, storing each mapped object in its node's Tag so
    ''' handlers can recover it from a selected node.
    ''' </summary>
    Public Sub LoadTreeview()
        Dim tree As New TreeView
        Dim ctrLoc As Integer
        Dim ctrOut As Integer
        Dim ctrSect As Integer

        For ctrLoc = 0 To Locations.Count - 1

            Dim Myloc As Mapping.Location = CType(Locations.GetByIndex(ctrLoc), Mapping.Location)
            Dim MylocNode As New TreeNode(Myloc.Name)

            MylocNode.Tag = Myloc
            tree.Nodes.Add(MylocNode)

            For ctrOut = 0 To Myloc.OutletCollection.Count - 1

                Dim myOutlet As Mapping.Outlet = CType(Myloc.OutletCollection.Object(ctrOut), Mapping.Outlet)
                Dim myOutletNode As New TreeNode(myOutlet.Name)
                myOutletNode.Tag = myOutlet
                MylocNode.Nodes.Add(myOutletNode)

                For ctrSect = 0 To myOutlet.SectionCollection.Count - 1
                    Dim MySec As Mapping.Section = CType(myOutlet.SectionCollection.Object(ctrSect), Mapping.Section)

                    Dim MySectionNode As New TreeNode(MySec.Name)
                    MySectionNode.Tag = MySec
                    myOutletNode.Nodes.Add(MySectionNode)
                Next

            Next


        Next


    End Sub

    ''' <summary>
    ''' The panel is cleared first; then each table moves Pt diagonally, so three tables starting
    ''' from (0,0) leave Pt at (120,120).
    ''' </summary>
    Public Sub DisplaySection(ByVal MySection As Mapping.Section)
        panelMap.Controls.Clear()

        Dim ctr As Integer
        For ctr = 0 To MySection.TableCollection.Count - 1
            Dim myTable As Mapping.Table = CType(MySection.TableCollection.Object(ctr), Mapping.Table)

            Pt.X = Pt.X + 40
            Pt.Y = Pt.Y + 40

        Next
    End Sub


    Private Sub Table_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Table_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Double-clicking only shows a fixed message.
    ''' </summary>
    Private Sub Table_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("make a reservation here!")

    End Sub
End Class
