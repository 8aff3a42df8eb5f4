''' <summary>
''' The program's data set; the import keeps one beside the ReservationPro data it reads.
''' </summary>
Public Class dsConcept
    Inherits DataSet

    Public Sub New()
        MyBase.New("dsConcept")
    End Sub

End Class
