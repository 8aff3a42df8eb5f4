' Defines combo-box items: one shows a TimeSpan as a clock time, the other pairs display text with
' an integer status code.
Imports DevExpress.XtraEditors.Controls

Class TimeComboItem
    Public Time As TimeSpan

    Public Overrides Function ToString() As String
        ' Text such as 13:30:00 parses as that time today, then formats by the current culture,
        ' e.g. 1:30 PM.
        Return DateTime.Parse(Time.ToString).ToShortTimeString
    End Function
End Class

Class StatusComboItem
    Inherits DevExpress.XtraEditors.Controls.ComboBoxItem
    Sub New()
        MyBase.New()
    End Sub
    Sub New(ByVal description As String, ByVal statusCode As Integer)
        Me.Value = description
        StatusCodeValue = statusCode
    End Sub
    Public StatusCodeValue As Integer
End Class
