' Edits a guest's activity log, key dates and photo on the Profile form. Logging an activity opens
' a LogActivity dialog and rebinds the booking history grid when it returns OK. Key dates are kept
' in two places at once: Guest.KeyDatesCollection and lvKeyDates, whose KeyDateListViewItem rows
' each hold a KeyDate and redraw from it. A chosen picture is shrunk to fit btnPhoto, stored on
' the guest as PNG bytes and shown on the button. The toolbar routes Save and Exit.
Option Explicit On 

Imports Pelvanix.Concept.Objects.Guests
Imports Pelvanix.Concept.Objects.Mapping
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views

Namespace Guests.Forms

    Partial Public Class Profile
        Inherits System.Windows.Forms.Form

#Region " Properties, fields, constructors "

        Private onceOnly As Boolean

#End Region

#Region " Methods - Behaviour "

#Region " Miscellaneous "

        Private Sub btnLogActivity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogActivity.Click

            ' The wait cursor covers the dialog's life and is reset only after the dialog has been
            ' disposed.
            Me.Cursor = Cursors.WaitCursor
            Dim form As New LogActivity(Me.Guest)
            If form.ShowDialog(Me) = DialogResult.OK Then
                ' The grid is rebound only on OK, so cancelling leaves the history as it was.
                DisplayActivityLog()
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' by hand.
            form.Dispose()

            Me.Cursor = Cursors.Default

        End Sub

        Private Sub DisplayActivityLog()

            ' Each call binds a new adapter over the guest's BookingCollection, so the grid shows
            ' the collection as it is now.
            gridHistory.DataSource = New DevExpress.Xpo.XtraData.XpoXtraDataAdapter(Guest.BookingCollection)

        End Sub

        Public Function RemoveAmpersandFromString(ByVal value As String) As String

            Dim strLength As Integer
            Dim intPosition As Integer
            ' InStr is 1-based and returns 0 when there is no ampersand, so the string comes back
            ' unchanged.
            intPosition = InStr(value, "&")

            If intPosition = 0 Then
                Return value
            End If

            strLength = Len(value)
            RemoveAmpersandFromString = Mid$(value, 1, intPosition - 1)
            ' Only the first ampersand is dropped: for "R&D" the position is 2, giving "R" plus
            ' "D" = "RD", and "A&&B" becomes "A&B".
            RemoveAmpersandFromString = RemoveAmpersandFromString & Mid$(value, intPosition + 1, strLength)

        End Function


#End Region

#Region " KeyDates "

        Private Sub lnkKeyDateAdd_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkKeyDateAdd.LinkClicked

            Dim kde As New KeyDateEdit
            Dim kd As KeyDate
            If kde.ShowDialog(Me) = DialogResult.OK Then
                kd = kde.KeyDate
                ' The KeyDate goes into the guest's collection and into the list, and the list
                ' item holds the same object so Edit and Delete can reach it.
                Me.Guest.KeyDatesCollection.Add(kd)
                Dim lvi As New KeyDateListViewItem(kd)
                Me.lvKeyDates.Items.Add(lvi)
            End If

        End Sub

        Private Sub lnkKeyDateDelete_LinkClicked(ByVal sender As System.Object, ByVal _
            e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkKeyDateDelete.LinkClicked

            Dim keydate As KeyDate
            ' Needs a selected row; SelectedIndexChanged enables this link only while one is
            ' selected.
            Dim lvi As KeyDateListViewItem = Me.lvKeyDates.SelectedItems(0)
            keydate = lvi.KeyDate
            ' The KeyDate is removed from the guest first, then its row from the list, so the two
            ' stay matched.
            Me.Guest.KeyDatesCollection.Remove(keydate)
            Me.lvKeyDates.Items.Remove(Me.lvKeyDates.SelectedItems(0))

        End Sub

        Private Sub lnkKeyDateEdit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkKeyDateEdit.LinkClicked

            Dim kde As KeyDateEdit
            Dim lvi As KeyDateListViewItem = Me.lvKeyDates.SelectedItems(0)
            Dim keydate As KeyDate
            keydate = lvi.KeyDate
            kde = New KeyDateEdit(keydate)
            kde.ShowDialog(Me)
            ' The row is redrawn from its KeyDate whatever the dialog returned, so changes made to
            ' that object show in the list.
            lvi.Update()

        End Sub

        Private Sub lvKeyDates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvKeyDates.DoubleClick

            ' The guard is needed because the Edit handler reads SelectedItems(0) without
            ' checking.
            If Me.lvKeyDates.SelectedItems.Count > 0 Then
                lnkKeyDateEdit_LinkClicked(Me.lvKeyDates, New System.Windows.Forms.LinkLabelLinkClickedEventArgs(Me.lnkKeyDateEdit.Links(0)))
            End If

        End Sub

        Private Sub lvKeyDates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvKeyDates.SelectedIndexChanged

            If Me.lvKeyDates.SelectedItems.Count > 0 Then
                Me.lnkKeyDateEdit.Enabled = True
                Me.lnkKeyDateDelete.Enabled = True
            Else
                Me.lnkKeyDateEdit.Enabled = False
                Me.lnkKeyDateDelete.Enabled = False
            End If

        End Sub

#End Region

#Region " Photo "

        Private Sub ChangePicture()

            Dim ofd As New Windows.Forms.OpenFileDialog
            ofd.Multiselect = False
            ofd.Title = "Select Guest Picture"

            If ofd.ShowDialog(Me) = DialogResult.OK Then
                Try
                    Dim image As New System.Drawing.Bitmap(ofd.FileName)
                    Dim thumb As System.Drawing.Bitmap

                    ' The longer side is fitted to the button height less 25: with a 125-high
                    ' button and a 400x200 image, scale = 100/400 = 0.25 and the thumbnail is
                    ' 100x50.
                    Dim scale As Single = CType((Me.btnPhoto.Height() - 25) / Math.Max(image.Width, image.Height), Single)
                    If scale < 1 Then

                        thumb = image.GetThumbnailImage(image.Width * scale, image.Height * scale, Nothing, IntPtr.Zero)
                        ' The thumbnail is a copy; the file-backed original is let go at once.
                        image.Dispose()

                    Else

                        ' An image already small enough (scale of 1 or more) is used at its own
                        ' size.
                        thumb = image

                    End If
                    Dim s As New IO.MemoryStream
                    thumb.Save(s, System.Drawing.Imaging.ImageFormat.Png)

                    ' Guest.Photo and the button image change only after the PNG encoding
                    ' succeeds, so a bad file leaves the current photo in place.
                    Me.Guest.Photo = s.ToArray

                    Me.btnPhoto.Image = thumb
                    Me.tbBtnRemovePicture.Enabled = True

                Catch err As Exception

                    ' Any failure while loading, scaling or encoding ends here, with only this
                    ' message shown.
                    MessageBox.Show("There was an error loading the requested image. Please ensure that it is a valid image file.", "Error loading image", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try

            End If

        End Sub

        Private Sub ClearPhoto()

            ' The button falls back to the first image in ImageList1 once the guest has no photo.
            Me.btnPhoto.Image = Me.ImageList1.Images.Item(0)
            Me.Guest.Photo = Nothing
            Me.tbBtnRemovePicture.Enabled = False

        End Sub

        Private Sub btnPhoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPhoto.Click

            ChangePicture()

        End Sub

        Private Sub tbBtnChangePicture_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnChangePicture.ItemClick

            ChangePicture()

        End Sub

        Private Sub tbBtnRemovePicture_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbBtnRemovePicture.ItemClick

            ClearPhoto()

        End Sub

#End Region

#Region " Toolbar "

        Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

            ' Tool keys other than Save and Exit are ignored.
            Select Case e.Tool.Key
                Case "Save"
                    DoSaveGuest()
                Case "Exit"
                    ' Setting DialogResult closes the form when it is shown modally.
                    Me.DialogResult = DialogResult.Cancel
            End Select
        End Sub

#End Region

#End Region

    End Class

#Region " Subclasses "

    ''' <summary>
    ''' A list row bound to one KeyDate, with columns for date, description, annual flag and notes.
    ''' </summary>
    Friend Class KeyDateListViewItem
        Inherits ListViewItem
        Public KeyDate As KeyDate

        ''' <summary>
        ''' Leaves KeyDate as Nothing, so KeyDate must be set before Update is called.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal value As KeyDate)

            MyBase.New()
            Me.KeyDate = value
            Me.Update()

        End Sub

        Public Sub Update()

            ' The sub-items are cleared first so that repeated calls rebuild the row rather than
            ' adding a second set of columns.
            MyBase.SubItems.Clear()
            With Me.KeyDate
                ' The Date is turned into the row's text by implicit conversion.
                MyBase.Text = .Date
                MyBase.SubItems.Add(.Description)
                If .Annual Then
                    MyBase.SubItems.Add("Yes")
                Else
                    MyBase.SubItems.Add("No")
                End If
                MyBase.SubItems.Add(.Notes)
            End With

        End Sub

    End Class

#End Region

End Namespace
