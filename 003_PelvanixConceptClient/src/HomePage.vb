' Start page. It adds the GuestNew and BookingNew actions to the inherited action list, and each
' action opens a modal dialog owned by the page. On load, it shows one of three tips at random and
' today's date written out in full.
Imports Pelvanix.Concept.Client.ApplicationFramework
Imports Pelvanix.Concept.Client.Security
Imports Pelvanix.Concept.Objects
Imports Infragistics.Win.UltraWinToolbars
Imports System.ComponentModel
Imports System.Windows.Forms.KeyEventArgs
Imports System.Windows.Forms.Keys
Imports System.Data

Public Class HomePage
    ''' <summary>
    ''' Holds three tips at indexes 0 to 2, because the bound in a VB array declaration is the last
    ''' index, not the count.
    ''' </summary>
    Private TipOfTheDay(2) As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub RegisterActions()
        ' The base registration runs first, so the actions it adds stay in place beside the two
        ' page-specific keys.
        MyBase.RegisterActions()
        Actions.AddSupportedAction("GuestNew", AddressOf DoNewGuest)
        Actions.AddSupportedAction("BookingNew", AddressOf DoNewBooking)
    End Sub
    Public Sub DoNewGuest(ByVal key As Object, ByVal sender As Object, ByVal e As System.EventArgs)

        ' The wait cursor is shown while the dialog is built. ShowDialog blocks until the dialog
        ' closes, and the form is then disposed, because closing a modal form does not dispose it.
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Dim m As New Guests.Forms.Profile
        m.ShowDialog(Me)
        m.Dispose()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub
    Public Sub DoNewBooking(ByVal key As Object, ByVal sender As Object, ByVal e As System.EventArgs)
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Dim m As New BookingDialog

        m.ShowDialog(Me)
        m.Dispose()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub
    Private Sub HomePage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TipOfTheDay(0) = "Did you know that you can choose what columns you want to display in both Guests and Reservations views? Simply select Customize Columns from the Reservation or Guest menu and drag new columns from the popup box to your view's column header area."
        TipOfTheDay(1) = "Filtering is a quick way to find a subset of data within dataview. A filtered view displays only the items that meet the criteria you specified for a column or columns. To implement filtering, open the filter dropdown window located in the header of each column."
        TipOfTheDay(2) = "Grouping is the perfect way to visually organize like information in a particular view. To implement grouping, drag the column header into the group area above the Guest or Reservation view."


        Dim rnd As New Random
        ' The upper bound of Next is exclusive, so tod is 0, 1 or 2, matching the array's indexes.
        Dim tod As Integer = rnd.Next(0, 3)

        Me.lblTipOfTheDay.Text = TipOfTheDay(tod)
        ' The pattern gives the full weekday and month names, a two-digit day and a four-digit
        ' year, using the current culture.
        Me.lblTodaysDate.Text = Date.Today.ToString("dddd, MMMM dd, yyyy")
    End Sub


    Private Sub tbBtnNewGuest_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim m As New Guests.Forms.Profile
        m.ShowDialog(Me)
    End Sub

    Private Sub tbBtnNewReservation_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim m As New BookingDialog

        m.ShowDialog()
    End Sub

End Class
