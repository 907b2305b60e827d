' Records who a delivery order goes to and when. If the session already has a parcel tag, that tag
' is loaded, and edits are saved back through the same ParcelTag object. The constructor lays out
' the fields, looks up the session's tag id and fills the boxes from the tag. SaveDetails checks
' the entries, copies them into the tag, calls Update and puts the tag's id and guest name into
' the result, which GetResult returns once the dialog has closed.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

''' <summary>
''' The delivery details of a home-delivery order: the guest's name, phone and address and when to
''' deliver, kept in tblParcelTag (through ParcelTag) against the order's session. A session that
''' already has a tag opens with it, and saving updates it.
''' </summary>
Public Class HomeDelivery
    Inherits System.Windows.Forms.Form

    Public Structure MyResults
        Dim ParcelTagAutoID As String
        Dim GuestName As String
    End Structure

    ''' <summary>
    ''' Keeps its default until a save succeeds, so after a cancel both fields are Nothing.
    ''' </summary>
    Private _Result As MyResults
    ''' <summary>
    ''' Created once in the constructor; a save updates this same object.
    ''' </summary>
    Private _ParcelTag As ParcelTag
    ''' <summary>
    ''' Written to the tag's BatchAutoID on save; the constructor finds the existing tag by this
    ''' same session id.
    ''' </summary>
    Private _SessionAutoID As String
    Private _SalePointTitle As String

    Private txtName As New TextBox
    Private txtPhone As New TextBox
    Private txtAddress As New TextBox
    Private txtNarration As New TextBox
    Private dtpSchedule As New DateTimePicker

    Public Sub New(ByVal SessionAutoID As String, ByVal SalePointTitle As String)
        _SessionAutoID = SessionAutoID
        _SalePointTitle = SalePointTitle
        Me.Text = "Home Delivery [" & SalePointTitle & "]"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(420, 260)
        Me.KeyPreview = True

        AddField("Name", txtName, 10)
        AddField("Phone", txtPhone, 40)
        txtAddress.Multiline = True
        txtAddress.Height = 60
        AddField("Address", txtAddress, 70)
        dtpSchedule.Format = DateTimePickerFormat.Custom
        dtpSchedule.CustomFormat = "dd MMM yyyy HH:mm"
        AddField("Deliver at", dtpSchedule, 140)
        AddField("Narration", txtNarration, 170)

        Dim cmdSave As New Button With {.Text = "&Save", .Location = New Point(220, 220), .Size = New Size(90, 28)}
        Dim cmdCancel As New Button With {.Text = "&Cancel", .Location = New Point(320, 220), .Size = New Size(90, 28)}
        AddHandler cmdSave.Click, AddressOf SaveDetails
        AddHandler cmdCancel.Click, AddressOf CloseForm
        Me.Controls.Add(cmdSave)
        Me.Controls.Add(cmdCancel)
        Me.AcceptButton = cmdSave
        Me.CancelButton = cmdCancel

        ' The session's existing tag, if any, is the one edited.
        Dim ExistingAutoID As Object = DB.Scalar("SELECT ParcelTagAutoID FROM tblParcelTag WHERE SessionAutoID=@p0 AND IsDeleted=0", SessionAutoID)
        ' A session with no live tag passes an empty id.
        _ParcelTag = New ParcelTag(If(ExistingAutoID Is Nothing, "", ExistingAutoID.ToString))
        txtName.Text = _ParcelTag.Name
        txtPhone.Text = _ParcelTag.Phone
        txtAddress.Text = _ParcelTag.Address
        txtNarration.Text = _ParcelTag.Narration
        dtpSchedule.Value = _ParcelTag.ScheduleTime
    End Sub

    ''' <summary>
    ''' Caption at x 10 and 3 px lower than its box; the box at x 95, 315 wide.
    ''' </summary>
    Private Sub AddField(ByVal Caption As String, ByVal Box As Control, ByVal Top As Integer)
        Me.Controls.Add(New Label With {.Text = Caption, .Location = New Point(10, Top + 3), .Size = New Size(80, 20)})
        Box.Location = New Point(95, Top)
        Box.Width = 315
        Me.Controls.Add(Box)
    End Sub

    ''' <summary>A name and a phone number or address are needed to deliver.</summary>
    Private Sub SaveDetails(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Comparing with Nothing also matches an empty string, so a name plus either a phone
            ' or an address passes: name "A" with phone "" and address "12 Road" is accepted, but
            ' name "A" with both blank is refused.
            If txtName.Text.Trim = Nothing Or (txtPhone.Text.Trim = Nothing And txtAddress.Text.Trim = Nothing) Then
                Dim ob As New MessageBox2("Enter the guest's name and a phone number or address.", "Home Delivery", MessageBox2.MessageIcons.STOP, bBeep, 10, Nothing, False)
                ob.ShowDialog()
                Exit Sub
            End If
            With _ParcelTag
                .BatchAutoID = _SessionAutoID
                .SalePoints = _SalePointTitle
                .Name = txtName.Text.Trim
                .Phone = txtPhone.Text.Trim
                .Address = txtAddress.Text.Trim
                .Narration = txtNarration.Text.Trim
                ' The one picker supplies both the date part alone and the full date and time.
                .ScheduleDate = dtpSchedule.Value.Date
                .ScheduleTime = dtpSchedule.Value
                ' Only a tag without an id yet gets an order time, so editing an existing tag
                ' keeps the time it first recorded.
                If .ParcelTagAutoID = Nothing Then .OrderDateTime = DB.GetDateTime(0)
                ' The signed-in user is written on every save, new or edited.
                .UserAutoID = CurrentUser.UserInfoAutoID
                .Update()
                ' Read after Update, so the caller gets the id the tag holds once it is saved.
                _Result.ParcelTagAutoID = .ParcelTagAutoID
                _Result.GuestName = .Name
            End With
            ' Closes only after a successful save; if an exception occurs, the error is shown and
            ' the form stays open with the entries kept.
            Me.Close()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    Public Function GetResult() As MyResults
        Return _Result
    End Function

End Class
