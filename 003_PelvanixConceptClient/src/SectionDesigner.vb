' Form that binds one Section's table collection to a grid on load and lets the add button append
' new tables to it.
Imports Pelvanix.Concept.Objects.Mapping

Public Class SectionDesigner

    Private WithEvents section As New Section
    Private selectedtable As Table

    Private Sub btnAdd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAdd.ItemClick

        ' Each new table gets a fresh Guid, so repeated adds never share an Oid even though the
        ' name and capacity of 4 repeat.
        Dim tab As New Table With {.Oid = Guid.NewGuid, .Name = "New Table", .Capacity = 4}

        section.TableCollection.Add(tab)

        ' The grid reads the same collection bound in Load, so a refresh makes it show the added
        ' row.
        Me.GridControl1.RefreshDataSource()

    End Sub

    Private Sub SectionDesigner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GridControl1.DataSource = section.TableCollection

    End Sub

End Class
