' Moves a guest's data between the Profile form's controls and the Guest object, and saves it.
' GuestDisplay fills the controls once. The address, telephone and e-mail menu handlers then swap
' one labelled entry at a time through the shared CurrentAddress, CurrentTelephone and
' CurrentEmail labels, writing the shown entry back before showing another. DoSaveGuest calls
' GuestUpdate to copy every field back, then either saves a new guest with one call or saves each
' child collection, the preference and the guest in turn. Cancelling the address check dialog
' stops the save and leaves DialogResult unset.
Imports Pelvanix.Concept.Objects.Guests

Namespace Guests.Forms
Partial Public Class Profile
    Inherits System.Windows.Forms.Form

#Region " Display "

#Region " Functions "

    ''' <summary>
    ''' Fills the controls from Guest and sets the three current labels; the Save functions below
    ''' look entries up by those labels.
    ''' </summary>
    Private Sub GuestDisplay()

        With Guest

            ' Address
            CurrentAddress = "Home"    ' <---------------------- Display Home Address by default

            Dim _address As Address
            ' Only the first address labelled "Home" is shown. If none exists, the box keeps its
            ' text while CurrentAddress stays "Home", so saving typed text adds a new Home entry.
            For Each _address In .AddressCollection
                If _address.Label = CurrentAddress Then
                    DisplayAddress(_address)
                    Exit For
                End If
            Next
            ' Telephone
            CurrentTelephone = "Home"     ' <---------------------- Display Home Telephone by default

            Dim _telephone As Telephone
            For Each _telephone In .TelephoneCollection
                If _telephone.Label = CurrentTelephone Then
                    txtTelephone.Text = _telephone.DisplayAs
                    ' The default is tested by reference, so only the very object held in
                    ' DefaultTelephone checks the box; an equal copy would not.
                    If Guest.DefaultTelephone Is _telephone Then
                        chkDefaultTelephone.CheckState = CheckState.Checked
                    End If
                    Exit For
                End If
            Next
            ' E-mail
            CurrentEmail = "E-mail"

            Dim _email As Email
            For Each _email In .EmailCollection
                If _email.Label = CurrentEmail Then
                    txtEmail.Text = _email.Address
                    Exit For
                End If
            Next

            'Key Dates
            Dim _keydate As KeyDate
            ' Every key date is listed, unlike addresses, telephones and e-mails, where only the
            ' entry for the current label is shown.
            For Each _keydate In .KeyDatesCollection
                lvKeyDates.Items.Add(New KeyDateListViewItem(_keydate))
            Next

            txtNote.Text = .Note
            txtSpouseName.Text = .SpouseName
            txtChildren.Text = .Children

            txtMemberNumber.Text = .MemberNumber

            ' Date.MinValue stands for "no date": the editor is cleared here, and GuestUpdate
            ' turns an empty editor back into Date.MinValue, so the value round-trips.
            If .MemberSince = Date.MinValue Then
                dateMemberSince.EditValue = Nothing
            Else
                dateMemberSince.DateTime = .MemberSince
            End If
            cmbMemberStatus.EditValue = .MemberStatus

            txtCompany.Text = .Company
            txtJobTitle.Text = .JobTitle

        End With ' Guest

        With Guest

            ' When this changes the text, txtFullName_TextChanged refills cmbNameDisplayAs and
            ' selects its first entry. The stored DisplayAs is assigned after that, so it
            ' overrides the default choice. Because the text then equals Guest.FullName, the
            ' handler keeps FirstName and LastName.
            txtFullName.Text = .FullName
            cmbNameDisplayAs.Text = .DisplayAs

        End With ' Guest

        ' Credit Card

        Dim _credit As CreditCard
        ' Only the first card is shown; SaveCreditCard reuses a card only when the collection
        ' holds exactly one.
        For Each _credit In Guest.CreditCardCollection
            cmbCcType.Text = _credit.Type
            txtCcNumber.Text = _credit.Number
            txtCcExpiry.Text = _credit.Expiry
            txtCcCardholder.Text = _credit.Cardholder
            Exit For
        Next

        ' Photo
        If Not Guest.Photo Is Nothing Then
            btnPhoto.Image = Guest.Image
            ' Removing the picture is enabled only when the guest has a photo.
            tbBtnRemovePicture.Enabled = True
        End If

        ' Preference
        If Not Guest.Preference Is Nothing Then

            ' Without a stored preference these boxes are left as they are; GuestUpdate creates
            ' one on save.
            With Guest.Preference

                txtPrefMeal.Text = .Food
                txtPrefBeverage.Text = .Beverage
                txtPrefAllergies.Text = .Allergies
                txtPrefSeating.Text = .Seating
                txtPrefServer.Text = .Server
                txtPrefService.Text = .Service
                txtPrefInterests.Text = .Interests
                txtPrefNewspaper.Text = .Newspaper
                txtPrefCustom1.Text = .CustomPreference1
                txtPrefCustom2.Text = .CustomPreference2
                txtPrefCustom3.Text = .CustomPreference3
                txtPrefCustom4.Text = .CustomPreference4

            End With ' .Preference

        End If

        DisplayActivityLog()

        txtFullName.Focus()

    End Sub

#End Region

#Region " Update "


    ''' <summary>
    ''' Copies the form back into Guest and returns OK, or returns Cancel only when the address
    ''' check dialog was dismissed; in that case nothing after the address step has been written.
    ''' The telephone and e-mail results are ignored, and SaveCreditCard runs on every call.
    ''' </summary>
    Private Function GuestUpdate() As System.Windows.Forms.DialogResult

        ' Cycle through Address / Telephone / Email and save data from fields
        If Not SaveCurrentAddress() Then
            Return Windows.Forms.DialogResult.Cancel
        End If
        SaveCurrentTelephone()

        SaveCurrentEmail()
        SaveCreditCard()
        ' Save Basic info
        With Guest

            .DisplayAs = cmbNameDisplayAs.Text
            .SpouseName = txtSpouseName.Text
            .Children = txtChildren.Text
            .Note = txtNote.Text

            .MemberNumber = txtMemberNumber.Text

            ' Mirrors GuestDisplay: an empty editor is stored as Date.MinValue.
            If dateMemberSince.EditValue = Nothing Then
                .MemberSince = Date.MinValue
            Else
                .MemberSince = CDate(dateMemberSince.EditValue)
            End If
            .MemberStatus = CStr(cmbMemberStatus.EditValue)

            .Company = txtCompany.Text
            .JobTitle = txtJobTitle.Text

        End With ' Guest
        ' Save Preference
        With Guest

            ' A guest without a preference gets a new one linked back to it, so DoSaveGuest can
            ' call Guest.Preference.Save without a null check.
            If Guest.Preference Is Nothing Then
                .Preference = New Preference
                .Preference.Guest = Guest
            End If

            With .Preference

                .Food = txtPrefMeal.Text
                .Beverage = txtPrefBeverage.Text
                .Allergies = txtPrefAllergies.Text
                .Seating = txtPrefSeating.Text
                .Server = txtPrefServer.Text
                .Service = txtPrefService.Text
                .Interests = txtPrefInterests.Text
                .Newspaper = txtPrefNewspaper.Text
                .CustomPreference1 = txtPrefCustom1.Text
                .CustomPreference2 = txtPrefCustom2.Text
                .CustomPreference3 = txtPrefCustom3.Text
                .CustomPreference4 = txtPrefCustom4.Text

            End With ' .Preference

        End With
        Return Windows.Forms.DialogResult.OK
    End Function

#End Region

#Region " Save "

    ''' <summary>
    ''' Runs GuestUpdate, then persists the guest and sets DialogResult, with the wait cursor shown
    ''' meanwhile. Any exception from the update or the saves is shown in a message box and sets
    ''' DialogResult to Cancel.
    ''' </summary>
    Private Sub DoSaveGuest()

        Me.Cursor = Cursors.WaitCursor

        Try
            ' Exit Try skips the saves and the DialogResult assignment, so the form stays open
            ' with the address still on screen; the cursor is reset after the block.
            If GuestUpdate() = Windows.Forms.DialogResult.Cancel Then Exit Try
            ' An empty Oid marks a guest never stored. For it, only Guest.Save is called and the
            ' guest is added to Repository.GuestCollection; child records are saved one by one
            ' only for an existing guest.
            If Guest.Oid.Equals(Guid.Empty) Then ' Save New guest
                Guest.Save()
                Repository.GuestCollection.Add(Guest)
            Else ' Edit existing guest
                ' With exactly one address, it becomes the default whatever the checkbox said;
                ' with two or more, the default is whatever UpdateAddress set.
                If Guest.AddressCollection.Count = 1 Then
                    Guest.DefaultAddress = DirectCast(Guest.AddressCollection.Object(0), Address)
                End If
                ' Save Address
                Dim _address As Address
                ' These loops save only entries still in the collections; an entry removed by
                ' clearing its box is not visited.
                For Each _address In Guest.AddressCollection
                    _address.Save()

                Next _address
                ' Save Telephone
                If Guest.TelephoneCollection.Count = 1 Then
                    ' The same single-entry rule applies to telephones.
                    Guest.DefaultTelephone = DirectCast(Guest.TelephoneCollection.Object(0), Telephone)
                End If

                Dim _telephone As Telephone
                For Each _telephone In Guest.TelephoneCollection
                    _telephone.Save()
                Next
                ' Save E-mail
                Dim _email As Email
                For Each _email In Guest.EmailCollection
                    _email.Save()
                Next
                'Save Key Dates
                Dim _keydate As KeyDate
                For Each _keydate In Guest.KeyDatesCollection
                    _keydate.Save()
                Next
                ' Save CreditCard
                Dim _creditcard As CreditCard
                For Each _creditcard In Guest.CreditCardCollection
                    _creditcard.Save()
                Next
                ' Save Preference
                Guest.Preference.Save()
                ' Update guest
                Guest.Save()
                Application.DoEvents() 'To ensure changes are reflected
            End If
            ' Setting DialogResult on a modal form closes it and hands the result to the caller of
            ' ShowDialog.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox("Error: " & ex.ToString)
            DialogResult = Windows.Forms.DialogResult.Cancel

        End Try

        Me.Cursor = Cursors.Default

    End Sub

#End Region

#End Region

#Region " Events "

    Private Sub Profile_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' onceOnly makes the focus step run on the first activation only, and only for a new
        ' guest, whose Oid is empty. Later activations, such as returning from CheckName, leave
        ' focus alone.
        If onceOnly = False Then
            If Guest.Oid.ToString = Guid.Empty.ToString Then
                txtFullName.Focus()
            End If
            onceOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the display-name choices from the typed full name and splits it into first and last
    ''' name at the last space.
    ''' </summary>
    Private Sub txtFullName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFullName.TextChanged

        cmbNameDisplayAs.Properties.Items.Clear()

        Dim _firstname As String
        Dim _lastname As String
        Dim _lastSpace As Integer
        If Len(txtFullName.Text) > 0 Then
            ' For example, "Anne Marie Smith" has its last space at 11, giving last name "Smith"
            ' and first name "Anne Marie", and the choices "Smith, Anne Marie" then "Anne Marie
            ' Smith". A single word such as "Cher" has no space, so only the full name is offered
            ' and both parts stay Nothing.
            _lastSpace = InStrRev(txtFullName.Text, " ")
            If _lastSpace > 0 Then
                _lastname = Mid(txtFullName.Text, _lastSpace + 1)
                _firstname = Strings.Left(txtFullName.Text, _lastSpace - 1)
                cmbNameDisplayAs.Properties.Items.Add(_lastname & ", " & _firstname)
            End If
            cmbNameDisplayAs.Properties.Items.Add(txtFullName.Text)
            ' Selecting the first entry changes the combo text, which updates the window title
            ' through cmbNameDisplayAs_TextChanged.
            cmbNameDisplayAs.SelectedIndex = 0
        End If

        ' The guest's own full name, as shown on opening or after CheckName, keeps its name parts.
        If txtFullName.Text = Guest.FullName Then Exit Sub
        ' Reached only when the text differs from Guest.FullName; an empty box or a one-word name
        ' writes Nothing into both parts.
        Guest.FirstName = _firstname
        Guest.LastName = _lastname

    End Sub

    Private Sub btnName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnName.Click

        ' The dialog result is not checked. Whatever CheckName leaves in Guest.FullName is written
        ' back into the box, which rebuilds the choices; because the text then matches, the name
        ' parts are kept as they are.
        Dim _checkname As New CheckName(Guest)
        _checkname.ShowDialog(Me)
        txtFullName.Text = Guest.FullName

    End Sub

    Private Sub cmbNameDisplayAs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNameDisplayAs.TextChanged

        ' A blank or whitespace-only name gives the title "Untitled - Guest Profile".
        If cmbNameDisplayAs.Text.Trim = "" Then
            Text = "Untitled - Guest Profile"
        Else
            Text = cmbNameDisplayAs.Text & " - Guest Profile"
        End If

    End Sub

#End Region

#Region " Address "

    ''' <summary>
    ''' Handles the Home, Office and Other address items. The address on screen is written back
    ''' first; if its check dialog is cancelled, the switch is abandoned and the current label
    ''' stays.
    ''' </summary>
    Public Sub mnuAddress_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnAddressHome.ItemClick, tbBtnAddressOffice.ItemClick, tbBtnAddressOther.ItemClick

        If Not SaveCurrentAddress() Then
            Exit Sub
        Else
            ' Save complete...
        End If

        ' Set Current
        CurrentAddress = RemoveAmpersandFromString(e.Item.Caption)

        ' Display Data
        Dim _address As Address
        ' The caption, passed through RemoveAmpersandFromString, is the label matched against
        ' Address.Label here and stored by UpdateAddress on the next save.
        For Each _address In Guest.AddressCollection
            If _address.Label = CurrentAddress Then
                DisplayAddress(_address)
                txtAddress.Focus()
                Exit Sub
            End If
        Next _address

        ' Does not exist... present empty
        txtAddress.Text = String.Empty
        ' With no entry for the label, the box is emptied. Saving while it is still empty adds and
        ' then removes a blank entry, so nothing is kept.
        btnAddress.Text = String.Format("{0} Address", CurrentAddress)
        chkDefaultAddress.CheckState = CheckState.Unchecked

        txtAddress.Focus()

    End Sub

    Private Sub btnAddressType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddressType.Click

        Dim _point As New Drawing.Point
        _point.Y = btnAddressType.Top + btnAddressType.Height
        _point.X = btnAddressType.Left

        ' The popup opens at the mouse cursor.
        PopupMenuAddress.ShowPopup(Control.MousePosition)

    End Sub

    Private Sub btnAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddress.Click

        ' Parses the box into a scratch Address, lets CheckAddress edit it and, on OK, writes it
        ' back as multiline text. The guest's collection is unchanged until SaveCurrentAddress
        ' parses the box again.
        Dim _address As New Address
        Dim _checkAddress As New CheckAddress

        _address.Parse(txtAddress.Text)

        _checkAddress.Address = _address
        If _checkAddress.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtAddress.Text = _address.ToStringMultiline
        End If

    End Sub

    ''' <summary>
    ''' The button caption comes from CurrentAddress, not value.Label, so callers set CurrentAddress
    ''' before calling, as both callers here do.
    ''' </summary>
    Public Sub DisplayAddress(ByVal value As Address)

        txtAddress.Text = value.ToStringMultiline

        btnAddress.Text = String.Format("{0} Address", CurrentAddress)

        If Guest.DefaultAddress Is value Then
            chkDefaultAddress.CheckState = CheckState.Checked
        Else
            chkDefaultAddress.CheckState = CheckState.Unchecked
        End If

    End Sub

    ''' <summary>
    ''' Only an incomplete address opens CheckAddress. Any result other than OK throws, which
    ''' SaveCurrentAddress turns into False, cancelling the save or the label switch.
    ''' </summary>
    Private Sub ValidateAddress(ByRef value As Address)

        Dim _checkAddress As New CheckAddress
        If Not value.IsComplete Then
            _checkAddress.Address = value
            If Not (_checkAddress.ShowDialog = Windows.Forms.DialogResult.OK) Then
                Throw New Exception
            End If
        End If

    End Sub

    Private Sub UpdateAddress(ByRef value As Address)

        Dim _address As Address
        Dim _current As Address
        ' Every entry is visited without Exit For, so if two carry the same label, the last one is
        ' updated. Validation runs only when the parsed text differs from the stored entry and is
        ' not blank, so saving an untouched address never opens the dialog.
        For Each _current In Guest.AddressCollection
            If _current.Label = CurrentAddress Then
                If Not value.ToString.Equals(_current.ToString) And value.ToString.Trim <> String.Empty Then ' has changed - validate record, unless cleared to remove it
                    ValidateAddress(value)
                End If
                _address = _current
            End If
        Next _current

        ' For a label with no entry, a fresh Address is added first; if the box is blank it is
        ' removed again straight away.
        If _address Is Nothing Then
            _address = New Address
            Guest.AddressCollection.Add(_address)
        End If

        If value.ToString.Trim = String.Empty Then
            Guest.AddressCollection.Remove(_address)
        Else
            _address.CopyFrom(value)
            _address.Label = CurrentAddress
            ' A Checked or Indeterminate box makes this the default; an unchecked box leaves
            ' DefaultAddress as it was.
            If Not chkDefaultAddress.CheckState = CheckState.Unchecked Then
                Guest.DefaultAddress = _address
            End If
        End If

    End Sub

    ''' <summary>
    ''' Parses the address box into a new Address and applies it to the entry for CurrentAddress.
    ''' Any exception from UpdateAddress, including the one thrown by ValidateAddress on cancel,
    ''' yields False.
    ''' </summary>
    Private Function SaveCurrentAddress() As Boolean

        Dim _address As New Address
        _address.Parse(txtAddress.Text)

        Try
            ' If we can update once we are ok...
            UpdateAddress(_address)
            Return True
        Catch
            Return False
        End Try

    End Function

#End Region

#Region " Telephone "

    Private Sub btnTelephoneType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTelephoneType.Click

        btnTelephoneType.Focus()

        Dim _point As New Drawing.Point
        _point.Y = btnTelephoneType.Top + btnTelephoneType.Height
        _point.X = lblTelephoneType.Left

        PopupMenuTelephone.ShowPopup(Control.MousePosition)

    End Sub

    ''' <summary>
    ''' Follows the same switch pattern as addresses for the six telephone labels, but
    ''' SaveCurrentTelephone has no validation step.
    ''' </summary>
    Private Sub mnuTelephone_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnTelephoneHome.ItemClick, tbBtnTelephoneOffice.ItemClick, tbBtnTelephoneMobile.ItemClick, tbBtnTelephoneFax.ItemClick, tbBtnTelephonePager.ItemClick, tbBtnTelephoneOther.ItemClick

        If Not SaveCurrentTelephone() Then
            Exit Sub
        Else
            ' Save Complete...
        End If

        ' Set Current
        CurrentTelephone = RemoveAmpersandFromString(e.Item.Caption)

        ' Display Data
        Dim _telephone As Telephone
        For Each _telephone In Guest.TelephoneCollection
            If _telephone.Label = CurrentTelephone Then
                txtTelephone.Text = _telephone.DisplayAs
                lblTelephoneType.Text = String.Format("{0} Telephone", CurrentTelephone)
                If Guest.DefaultTelephone Is _telephone Then
                    chkDefaultTelephone.CheckState = CheckState.Checked
                Else
                    chkDefaultTelephone.CheckState = CheckState.Unchecked
                End If
                txtTelephone.Focus()
                Exit Sub
            End If
        Next _telephone

        ' Does not exist... present empty
        txtTelephone.Text = String.Empty
        lblTelephoneType.Text = String.Format("{0} Telephone", CurrentTelephone)
        chkDefaultTelephone.CheckState = CheckState.Unchecked

        txtTelephone.Focus()

    End Sub

    ''' <summary>
    ''' Finds the first telephone carrying CurrentTelephone, adding one if needed, then removes it
    ''' when the box is blank or fills it from the box.
    ''' </summary>
    Private Function SaveCurrentTelephone() As Boolean

        Try

            Dim _telephone As Telephone
            Dim _current As Telephone
            For Each _current In Guest.TelephoneCollection
                If _current.Label = CurrentTelephone Then
                    _telephone = _current
                    Exit For
                End If
            Next _current

            If _telephone Is Nothing Then
                _telephone = New Telephone
                Guest.TelephoneCollection.Add(_telephone)
            End If

            If txtTelephone.Text.Trim = String.Empty Then
                Guest.TelephoneCollection.Remove(_telephone)
            Else
                With _telephone

                    .Label = CurrentTelephone
                    .DisplayAs = txtTelephone.Text

                    ' DisplayAs keeps the text as typed, while PhoneNumber is rebuilt from its
                    ' numeric characters only: "(555) 123-4567" becomes "5551234567".
                    .PhoneNumber = String.Empty

                    Dim _char As Char
                    For Each _char In txtTelephone.Text
                        If Char.IsNumber(_char) Then
                            .PhoneNumber &= CStr(_char)
                        End If
                    Next

                    ' Unlike addresses, only a fully Checked box sets the default telephone;
                    ' clearing the box does not reset DefaultTelephone.
                    If Me.chkDefaultTelephone.CheckState = CheckState.Checked Then
                        Guest.DefaultTelephone = _telephone
                    End If

                End With ' _telephone
            End If

            Return True

        Catch
            Return False

        End Try

    End Function

#End Region

#Region " E-mail "

    Private Sub btnEmailType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEmailType.Click

        Dim _point As New Drawing.Point
        _point.Y = btnEmailType.Top + btnEmailType.Height
        _point.X = lblEmailType.Left

        PopupMenuEmail.ShowPopup(Control.MousePosition)

    End Sub

    Private Sub mnuEmail_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnEmailEmail1.ItemClick, tbBtnEmailEmail2.ItemClick, tbBtnEmailEmail3.ItemClick

        If Not SaveCurrentEmail() Then
            Exit Sub
        Else
            ' Save complete...
        End If

        ' Set Current
        CurrentEmail = RemoveAmpersandFromString(e.Item.Caption)

        ' display data
        Dim _email As Email
        For Each _email In Guest.EmailCollection
            If _email.Label = CurrentEmail Then
                txtEmail.Text = _email.Address
                lblEmailType.Text = String.Format("{0}", CurrentEmail)
                txtEmail.Focus()
                Exit Sub
            End If
        Next _email

        ' Does not exist... present empty
        txtEmail.Text = String.Empty
        lblEmailType.Text = String.Format("{0}", CurrentEmail)

        txtEmail.Focus()

    End Sub

    ''' <summary>
    ''' Uses the same pattern for e-mail: the first entry with CurrentEmail is taken, created if
    ''' missing and removed when the box is blank. The text is stored as typed, with no format
    ''' check.
    ''' </summary>
    Private Function SaveCurrentEmail() As Boolean

        Try

            Dim _email As Email
            Dim _current As Email
            For Each _current In Guest.EmailCollection
                If _current.Label = CurrentEmail Then
                    _email = _current
                    Exit For
                End If
            Next _current

            If _email Is Nothing Then
                _email = New Email
                Guest.EmailCollection.Add(_email)
            End If

            If txtEmail.Text.Trim = String.Empty Then
                Guest.EmailCollection.Remove(_email)
            Else
                With _email
                    .Address = txtEmail.Text
                    .Label = CurrentEmail
                End With ' _email
            End If

            Return True

        Catch
            Return False

        End Try

    End Function

#End Region


#Region " Credit Card "

    ' Returns True if LUHN
    Private Function ValidateCC(ByVal creditNo As String) As Boolean
        'Declare Vars
        Dim ws1 As Integer
        Dim oddSum As Integer
        Dim evenSumTempLeft As String
        Dim evenSumTempRight As String
        Dim evenSum As Integer = 0
        Dim lTotal As Integer
        'Position toggle: 1 = added as is, 0 = doubled. Doubling starts with the second digit
        'from the right, so an even-length number doubles its first digit.
        Dim position As Integer = creditNo.Length Mod 2
        oddSum = 0
        Dim c As Char
        Dim arrDigit As Char() = creditNo.ToCharArray()
        ' Positions alternate from the first character: for 16 digits the first is doubled, the
        ' second added as is, and so on. A non-digit character makes Integer.Parse throw. An
        ' empty string gives a total of 0 and returns True.
        For Each c In arrDigit
            ' Worked example: "79927398713" has eleven digits, so position starts at 1. The added
            ' digits 7, 9, 7, 9, 7, 3 sum to 42. The doubled digits 9, 2, 3, 8, 1 give 18, 4, 6,
            ' 16, 2, whose digit sums 9, 4, 6, 7, 2 total 28. Since 42 + 28 = 70 ends in 0, the
            ' result is True.
            Select Case position
                Case 1
                    'Add numbers on odd place to odd sum
                    oddSum += Integer.Parse(c.ToString())
                    position = 0
                Case 0
                    'Double numbers on even place and add their digits to even sum
                    ws1 = Integer.Parse(c.ToString())
                    'Validate if two digits
                    If (ws1 + ws1) >= 10 Then
                        ' A doubled digit from 5 to 9 gives 10 to 18, and adding its two
                        ' characters is the same as subtracting 9: 8 doubles to 16 and contributes
                        ' 1 + 6 = 7.
                        lTotal = ws1 + ws1
                        evenSumTempLeft = lTotal.ToString().Substring(0, 1)
                        evenSumTempRight = lTotal.ToString().Substring(1, 1)
                        evenSum = evenSum + (Convert.ToInt32(evenSumTempLeft) + Convert.ToInt32(evenSumTempRight))
                        position = 1
                    Else
                        evenSum = evenSum + (ws1 + ws1)
                        position = 1
                    End If
            End Select
        Next
        Dim valid As Boolean = False
        'Add oddSum and evenSum
        If ((oddSum + evenSum) Mod 10) = 0 Then
            valid = True
        Else
            valid = False
        End If
        Return valid
    End Function

    ''' <summary>
    ''' Copies the four card fields into a card. The existing card is reused only when the
    ''' collection holds exactly one; otherwise a new card is added, so a guest with no card gets
    ''' one on every save even when every field is empty.
    ''' </summary>
    Public Sub SaveCreditCard()

        Dim _card As CreditCard

        If Guest.CreditCardCollection.Count = 1 Then
            _card = CType(Guest.CreditCardCollection.Object(0), CreditCard)
        Else
            _card = New CreditCard
            Guest.CreditCardCollection.Add(_card)
        End If

        With _card

            .Type = cmbCcType.Text
            .Number = txtCcNumber.Text
            .Expiry = txtCcExpiry.Text
            .Cardholder = txtCcCardholder.Text

        End With ' _card

    End Sub

#End Region

End Class
End Namespace
