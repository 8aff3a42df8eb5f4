''' <summary>
''' Persistent XPO record holding a status name and an integer sequence.
''' </summary>
Public Class EventStatus
    Inherits DevExpress.Xpo.XPObject

    Public Name As String
    Public Sequence As Integer

End Class
