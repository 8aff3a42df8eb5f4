' Imports guests and reservations from a chosen Access .mdb file into the application's own
' objects. The user picks a file and confirms section mapping in a dialog that receives
' SectionXref. The Contacts and Reservations tables are then read into an in-memory DataSet
' through Jet OLE DB. A background thread converts every guest row and then every reservation row,
' saving each object. Guests must come first because ConvertGuest records each source contact ID
' against the new guest's Oid in GuidXref, which ConvertReservation reads to attach the guest;
' controls are updated from the worker through Invoke, and a failed row is reported and skipped.
Imports System.Data.OleDb
Imports System.Threading
Imports Pelvanix.Concept.Objects.Bookings
Imports Pelvanix.Concept.Objects.Guests
Imports Pelvanix.Concept.Objects
Imports DevExpress.XtraEditors
Imports Pelvanix.Concept.Objects.Mapping

Public Class Import

    Public Sub New(ByRef mainForm As MainForm)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.MainForm = mainForm
    End Sub

#Region "Members"
    Private dsConcept As New dsConcept
    Private dsReservationPro As New DataSet
    Private MainForm As MainForm
    Private Outlet As Outlet
    Private outStream As System.IO.MemoryStream
    Private sFilename As String
    ''' <summary>
    ''' Maps a source contact ID to the string form of the saved guest's Oid; it is filled during
    ''' the guest pass and read during the reservation pass.
    ''' </summary>
    Private GuidXref As New Hashtable
    ''' <summary>
    ''' Handed to the section mapping dialog before the import and read by ConvertReservation, keyed
    ''' by a reservation's Section value, to get a Mapping.Section.
    ''' </summary>
    Private SectionXref As New Hashtable
    Private dsReservationProSections As DataSet
#End Region

#Region "Access Database"
    ''' <summary>
    ''' Opens the file at value with the Jet 4.0 OLE DB provider and copies the rows of Contacts
    ''' into the Guests table and those of Reservations into the Reservations table. The connection
    ''' is closed in Finally even when a Fill fails, and the exception goes on to btnImport_Click.
    ''' </summary>
    Private Sub GetReservationProDatabase(ByVal value As String)
        Dim cn As OleDbConnection = Nothing
        Try
            ' These tables are added on every call, so those of an earlier failed call on the same
            ' form are dropped first.
            dsReservationPro.Tables.Clear()
            dsReservationPro.Tables.Add("Guests")
            dsReservationPro.Tables.Add("Reservations")


            Dim cnString As String
            cnString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & value & ";"
            cn = New OleDbConnection(cnString)
            cn.Open()


            Dim daGuests As OleDbDataAdapter
            daGuests = New OleDbDataAdapter("SELECT * From Contacts;", cn)

            Dim daReservations As OleDbDataAdapter
            daReservations = New OleDbDataAdapter("SELECT * From Reservations;", cn)

            daGuests.Fill(dsReservationPro, "Guests")
            daReservations.Fill(dsReservationPro, "Reservations")

            cn.Close()
        Catch ex As Exception
            Throw ex
        Finally
            If Not cn Is Nothing Then cn.Close()
        End Try
    End Sub

#End Region

#Region "Events"
    Private Sub btnFileDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileDialog.Click
        With OpenFileDialog1
            .CheckFileExists = True
            .Filter = "Microsoft Access Files|*.mdb"
            .Multiselect = False
            .Title = "Select File to Import"
            .ValidateNames = True
        End With

        ' Import only becomes clickable once a file has been chosen, so btnImport_Click can rely
        ' on OpenFileDialog1.FileName holding that path.
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            sFilename = OpenFileDialog1.FileName
            Me.txtFilename.Text = sFilename
            Me.btnImport.Enabled = True
        End If
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it was shown modally; after an import
        ' ImportData relabels this button Close.
        Me.DialogResult = DialogResult.Cancel
    End Sub


    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Try
            lblStatus.Text = "Status: Reading Database"
            ' Lets the status text repaint before the mapping dialog and the blocking database
            ' read run on the UI thread.
            Application.DoEvents()

            Dim Mapping As New ImportSectionMapping(OpenFileDialog1.FileName, SectionXref)

            ' Cancelling the mapping dialog leaves the form unchanged, so the user can pick
            ' another file or try again.
            If Mapping.ShowDialog(Me) = DialogResult.OK Then
                'read in database
                GetReservationProDatabase(OpenFileDialog1.FileName)

                'remove interface components 
                txtFilename.SendToBack()
                btnFileDialog.SendToBack()

                'disable interface Components
                btnImport.Enabled = False
                btnCancel.Enabled = False

                ' Conversion runs on a separate thread so the form keeps painting the progress
                ' bar. Import and Cancel stay disabled until ImportData re-enables Cancel, so a
                ' second run cannot be started meanwhile.
                Dim ImportThread As New Thread(AddressOf ImportData)
                ImportThread.Start()
            End If
        Catch ex As Exception
            ' Only errors raised before the thread starts, from the mapping dialog or the database
            ' read, reach this handler; errors during conversion are handled per row.
            lblStatus.Text = "Existing ReservationPro database:"
            MsgBox("Could not open database. Please verify that the path is current and that it is a valid Pelvanix ReservationPro database")
        End Try
    End Sub
#End Region

#Region "DataMap"
    Private Sub ImportData()
        ' Guests must be imported before reservations, since each reservation finds its guest
        ' through GuidXref.
        Me.ImportGuests()
        Me.ImportReservations()
        ' Cancel becomes Close and sets DialogResult to Cancel when clicked. The controls belong to
        ' the UI thread, so this thread changes them through Invoke.
        Me.Invoke(New MethodInvoker(Sub()
                                        btnCancel.Text = "Close"
                                        btnCancel.Enabled = True
                                    End Sub))

    End Sub
#End Region

#Region "Guest Import"
    Private Sub ImportGuests()
        Dim iCount As Integer
        Dim dr As DataRow

        For Each dr In dsReservationPro.Tables("Guests").Rows
            iCount += 1
            ' Invoke waits for the UI thread to apply the update. For row 25 of 200 the value is
            ' 25 / 200 * 100 = 12.5 before it is assigned to Position, and the label shows the
            ' Position value read back.
            Me.Invoke(New MethodInvoker(Sub()
                                            ProgressBar1.Position = (iCount / dsReservationPro.Tables("Guests").Rows.Count) * 100
                                            lblStatus.Text = String.Format("Status: Importing Guest {0} of {1} ({2}% Complete)", iCount, dsReservationPro.Tables("Guests").Rows.Count, ProgressBar1.Position)
                                        End Sub))
            ' A failing row is logged and shown, then the loop goes on with the next guest, so one
            ' bad contact does not stop the import.
            Try
                ConvertGuest(dr)
            Catch ex As Exception
                Debug.WriteLine(String.Format("Could not import Guest {0}", iCount))
                MsgBox(ex.ToString)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Builds a Guest from one Contacts row, saves it, adds it to the repository and records its
    ''' source ID; columns holding DBNull are left unset.
    ''' </summary>
    Private Sub ConvertGuest(ByVal dr As DataRow)
        Dim g As New Objects.Guests.Guest
        With g
            'map data from dataset to guest
            If Not (IsDBNull(dr.Item("LastName"))) Then
                .LastName = dr.Item("LastName")
            End If
            ' DisplayAs is "LastName, FirstName" when a first name exists and otherwise just the
            ' last name; DBNull.ToString gives an empty string when that is missing too.
            If Not (IsDBNull(dr.Item("FirstName"))) Then
                .FirstName = dr.Item("FirstName")
                .DisplayAs = dr.Item("LastName") & ", " & dr.Item("FirstName")
            Else
                .DisplayAs = dr.Item("LastName").ToString
            End If

            Dim strPhone As String
            ' An area code is only used together with a telephone number: AreaCode 555 and
            ' Telephone 123-4567 give "(555) 123-4567", and a telephone without an area code is
            ' used as is.
            If Not (IsDBNull(dr.Item("AreaCode"))) Then
                If Not (IsDBNull(dr.Item("Telephone"))) Then
                    strPhone = "(" & dr.Item("AreaCode") & ") " & dr.Item("Telephone")
                End If
            Else
                If Not (IsDBNull(dr.Item("Telephone"))) Then
                    strPhone = dr.Item("Telephone")
                End If
            End If

            If Not (String.IsNullOrEmpty(strPhone)) Then
                Dim tel As New Objects.Guests.Telephone
                ' The stored number drops brackets, dashes and spaces while DisplayAs keeps the
                ' original text, so the example above is stored as 5551234567.
                tel.PhoneNumber = strPhone.Replace("(", String.Empty).Replace(")", String.Empty).Replace("-", String.Empty).Replace(" ", String.Empty)
                tel.DisplayAs = strPhone
                tel.Label = "Home"
                g.TelephoneCollection.Add(tel)
                g.DefaultTelephone = tel

            End If


            If Not (IsDBNull(dr.Item("Email"))) Then
                Dim Email As New Objects.Guests.Email
                Email.Address = dr.Item("Email")
                Email.Label = "E-mail"
                g.EmailCollection.Add(Email)
            End If

            Dim Address As New Objects.Guests.Address
            With Address
                If Not (IsDBNull(dr.Item("HomeAddress1"))) Then
                    .Street = dr.Item("HomeAddress1")
                End If
                If Not (IsDBNull(dr.Item("City"))) Then
                    .City = dr.Item("City")
                End If
                If Not (IsDBNull(dr.Item("State"))) Then
                    .State = dr.Item("State")
                End If
                If Not (IsDBNull(dr.Item("Country"))) Then
                    .Country = dr.Item("Country")
                End If
                If Not (IsDBNull(dr.Item("Zip"))) Then
                    .Zip = dr.Item("Zip")
                End If
            End With

            ' The address is attached and made the default only when its ToString text is
            ' non-empty.
            If Address.ToString <> String.Empty Then
                Address.Label = "Home"
                g.AddressCollection.Add(Address)
                g.DefaultAddress = Address
            End If

            If Not (IsDBNull(dr.Item("Additional Note"))) Then
                .Note = dr.Item("Additional Note")
            End If

        End With

        g.Save()
        ' The Guest Explorer's grid shows this collection, so it is changed on the UI thread.
        Me.Invoke(New MethodInvoker(Sub() Repository.GuestCollection.Add(g)))
        ' Hashtable.Add throws on a repeated source ID, and that exception reaches the Catch in
        ' ImportGuests.
        Me.GuidXref.Add(dr.Item("ID"), g.Oid.ToString)

    End Sub

#End Region

#Region "Reservation Import"
    Private Sub ImportReservations()
        Dim iCount As Integer

        For Each dr As DataRow In dsReservationPro.Tables("Reservations").Rows
            iCount += 1
            ' Progress is computed as in ImportGuests, against the reservation row count.
            Me.Invoke(New MethodInvoker(Sub()
                                            ProgressBar1.Position = (iCount / dsReservationPro.Tables("Reservations").Rows.Count) * 100
                                            lblStatus.Text = String.Format("Status: Importing Reservation {0} of {1} ({2}% Complete)", iCount, dsReservationPro.Tables("Reservations").Rows.Count, ProgressBar1.Position)
                                        End Sub))
            Try
                ConvertReservation(dr)
            Catch ex As Exception
                Debug.WriteLine(String.Format("Could not import Reservation {0}. Error: {1}", iCount, ex.ToString))
                MsgBox(ex.ToString)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Builds and saves a Booking from one Reservations row; the function returns Nothing.
    ''' </summary>
    Private Function ConvertReservation(ByVal dr As DataRow) As String

        Dim b As New Pelvanix.Concept.Objects.Bookings.Booking
        Dim g As Objects.Guests.Guest

        ' The contact ID is turned into the guest's Oid string through GuidXref, which is then
        ' looked up in the repository's guest collection.
        g = CType(Repository.GuestCollection.Lookup(Me.GuidXref(dr.Item("ContactID"))), Objects.Guests.Guest)
        b.Type = Bookings.Booking.BookingType.Booking
        With b
            .Created = Now()
            .Guest = g
            If Not IsDBNull(dr.Item("Date")) Then
                .Date = dr.Item("Date")
            End If
            If Not IsDBNull(dr.Item("Covers")) Then
                .Size = dr.Item("Covers")
            End If

            If Not IsDBNull(dr.Item("Section")) Then
                ' The mapped section also sets the booking's Outlet from its ParentOutlet and the
                ' Location from that outlet's ParentLocation.
                Dim mappedSection As Section = CType(Me.SectionXref(dr.Item("Section")), Mapping.Section)
                .Section = mappedSection
                .Outlet = mappedSection.ParentOutlet
                .Location = .Outlet.ParentLocation
            End If

            'time field
            Dim d As DateTime = .Date
            ' The booking time combines the calendar day of .Date with the clock part parsed from
            ' the Time column, so a Time value parsing to 19:30:00 gives that day at 19:30:00.
            Dim t As DateTime = DateTime.Parse(dr.Item("Time"))
            .Time = New DateTime(d.Year, d.Month, d.Day, t.Hour, t.Minute, t.Second)

            'get note
            If Not IsDBNull(dr.Item("Memo")) Then
                Dim Note As String = dr.Item("Memo")
                If Note.Trim <> String.Empty Then
                    .Note = Note
                End If
            End If

            'get table info
            If Not IsDBNull(dr.Item("Table")) Then
                ' Table info is appended to the note: Memo "Window seat" and Table 12 give "Window
                ' seat; TABLE: 12", while a booking without a note gets "TABLE: 12".
                If dr.Item("Table") <> String.Empty Then
                    If .Note = String.Empty Then
                        .Note = "TABLE: " & dr.Item("Table")
                    Else
                        .Note = .Note & "; TABLE: " & dr.Item("Table")
                    End If
                End If
            End If

            ' Statuses are loaded sorted by Sequence ascending, so the indexes below pick an entry
            ' by its position in that order.
            Dim BookingStati As New DevExpress.Xpo.XPCollection(GetType(BookingStatus), Nothing, New DevExpress.Xpo.SortProperty("Sequence", DevExpress.Xpo.SortingDirection.Ascending))
            BookingStati.Load()

            Dim BS As BookingStatus
            If Not IsDBNull(dr.Item("Status")) Then
                ' Each source status code selects one loaded status by index; for example, code 3
                ' takes the entry at index 9, the tenth in Sequence order.
                Select Case dr.Item("Status")
                    Case 0
                        BS = BookingStati.[Object](0)
                    Case 1
                        BS = BookingStati.[Object](3)
                    Case 2
                        BS = BookingStati.[Object](4)
                    Case 3
                        BS = BookingStati.[Object](9)
                    Case 4
                        BS = BookingStati.[Object](10)
                    Case 6
                        BS = BookingStati.[Object](5)
                    Case 7
                        BS = BookingStati.[Object](2)
                End Select
                .Status = BS
            End If

            If Not IsDBNull(dr.Item("TakenBy")) Then
                .TakenBy = dr.Item("TakenBy")
            End If

            If Not IsDBNull(dr.Item("UsrField1")) Then
                .UserField1 = dr.Item("UsrField1")
            End If

        End With
        b.Save()
        Return Nothing
    End Function
#End Region

End Class
