Namespace Guests.Forms
Partial Public Class Profile
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
End Namespace
