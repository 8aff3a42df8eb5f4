' Registers booking, guest and location action keys after the base class's own. Every key except
' BookingViewMenu is routed to Test, and BookingDate2 is registered but hidden.
Partial Public Class TestExplorer

	Public Sub New()

		InitializeComponent()

	End Sub

	Protected Overrides Sub RegisterActions()

		MyBase.RegisterActions()
		Me.Actions.AddSupportedAction("BookingNew", AddressOf Test)
		Me.Actions.AddSupportedAction("GuestPrint", AddressOf Test)
		Me.Actions.AddSupportedAction("GuestNew", AddressOf Test)

		Me.Actions.AddSupportedAction("LocationChanged", AddressOf Test)

		Me.Actions.AddSupportedAction("BookingDate", AddressOf Test)
		Me.Actions.AddSupportedAction("BookingDate2", AddressOf Test)
		Me.Actions.AddSupportedAction("BookingViewMenu")
		' BookingDate2 is hidden only after it is registered, since the indexer looks it up by
		' key.
		Me.Actions("BookingDate2").Hidden = True
		Me.Actions.AddSupportedAction("BookingSingleDayView", AddressOf Test)
		Me.Actions.AddSupportedAction("BookingMultiDayView", AddressOf Test)

	End Sub

	''' <summary>
	''' Test has an empty body, so the actions routed to it run no code here.
	''' </summary>
	Public Sub Test(ByVal key As Object, ByVal sender As Object, ByVal e As System.EventArgs)

	End Sub

End Class
