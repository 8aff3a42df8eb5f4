''' <summary>
''' Declares the GuestSelect class with no members in this declaration.
''' </summary>
Public Class GuestSelect

End Class
