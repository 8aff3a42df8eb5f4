''' <summary>
''' Saves a guest with one credit card, then reads the card's Number column straight from the
''' CreditCard table over a plain SQL connection to the shared test database. That value must be
''' non-empty and must not contain the plain digits, and reloading the object must give the plain
''' number back.
''' </summary>
Public Class CreditCardTests

    Public Sub New()
        Database.Open()
    End Sub

    <Fact>
    Public Sub NumberIsStoredEncryptedAndReadBack()
        Dim guest As New Guest
        guest.DisplayAs = "Card Holder"
        Dim card As New CreditCard
        card.Number = "4111111111111111"
        guest.CreditCardCollection.Add(card)
        guest.Save()

        Using cn As New System.Data.SqlClient.SqlConnection(Database.ConnectionString)
            cn.Open()
            Dim cmd As New System.Data.SqlClient.SqlCommand("select Number from CreditCard where OID = @oid", cn)
            cmd.Parameters.AddWithValue("@oid", card.Oid)
            Dim stored As String = CStr(cmd.ExecuteScalar())
            Assert.False(String.IsNullOrEmpty(stored))
            Assert.DoesNotContain("4111111111111111", stored)
        End Using

        card.Reload()
        Assert.Equal("4111111111111111", card.Number)
    End Sub

End Class
