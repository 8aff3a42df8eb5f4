''' <summary>
''' List items of the Settings lists, each carrying the object it shows.
''' </summary>
Public Class LocationListItem
    Inherits ListViewItem
    Public Location As Location
End Class

Public Class OutletListItem
    Inherits ListViewItem
    Public Outlet As Outlet
End Class

Public Class SectionListItem
    Inherits ListViewItem
    Public Section As Section
End Class
