Imports DevExpress.XtraBars
''' <summary>
''' The values rise with the access granted: 0 for none, 1 to view, 2 for full.
''' </summary>
Public Enum PrivilegeLevel
    DeniedAccess = 0
    ViewOnly = 1
    FullAccess = 2
End Enum
