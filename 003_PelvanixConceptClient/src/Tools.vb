' Small shared helpers: a holder for a field name paired with a match string, and a DevExpress
' editor localizer.
Imports Pelvanix.Concept.Objects
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Public Class SearchHelper
    Public Field As String
    Public Contains As String
    Public Sub New(ByVal field As String, ByVal contains As String)
        Me.Field = field
        Me.Contains = contains
    End Sub
End Class
Public Class GermanLocalizer
    Inherits DevExpress.XtraEditors.Controls.Localizer
    ''' <summary>
    ''' Each StringId, including the date editor's Today caption, returns empty text, so those
    ''' captions show nothing.
    ''' </summary>
    Public Overrides Function GetLocalizedString(ByVal id As DevExpress.XtraEditors.Controls.StringId) As String
        Select Case id
            Case DevExpress.XtraEditors.Controls.StringId.DateEditToday
                Return String.Empty
            Case Else
                Return ""
        End Select
    End Function

End Class
