Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' The delivery details of a session (name, address, phone, narration), kept as its ParcelTag
''' row. A session has at most one; opening the dialog again edits it.
''' </summary>
Public Class HomeDelivery
    Inherits System.Windows.Forms.Form

    Public Structure MyResults
        Dim ParcelTagAutoID As String
        Dim GuestName As String
    End Structure

    Private _Result As MyResults
    Private _SessionAutoID As String
    Private _SalePointTitle As String
    Private _ParcelTag As ParcelTag
    Private txtName As New TextBox
    Private txtPhone As New TextBox
    Private txtAddress As New TextBox
    Private txtNarration As New TextBox
    Private WithEvents cmdSave As New Button
    Private WithEvents cmdCancel As New Button

    Public Sub New(ByVal SessionAutoID As String, ByVal SalePointTitle As String)
        _SessionAutoID = SessionAutoID
        _SalePointTitle = SalePointTitle
        Dim Existing As Object = DB.Scalar("SELECT ParcelTagAutoID FROM tblParcelTag WHERE SessionAutoID=@p0 AND IsDeleted=0", SessionAutoID)
        _ParcelTag = New ParcelTag(If(Existing Is Nothing OrElse IsDBNull(Existing), "", Existing.ToString))

        Text = "Home Delivery [" & SalePointTitle & "]"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(380, 250)
        Dim y As Integer = 10
        For Each Field As KeyValuePair(Of String, TextBox) In New KeyValuePair(Of String, TextBox)() {
                New KeyValuePair(Of String, TextBox)("Name", txtName), New KeyValuePair(Of String, TextBox)("Phone", txtPhone),
                New KeyValuePair(Of String, TextBox)("Address", txtAddress), New KeyValuePair(Of String, TextBox)("Narration", txtNarration)}
            Controls.Add(New Label With {.Text = Field.Key, .Location = New Point(10, y + 3), .Size = New Size(80, 18)})
            Field.Value.Location = New Point(90, y) : Field.Value.Width = 280
            If Field.Value Is txtAddress Then Field.Value.Multiline = True : Field.Value.Height = 60
            Controls.Add(Field.Value)
            y += Field.Value.Height + 10
        Next
        txtName.Text = _ParcelTag.Name
        txtPhone.Text = _ParcelTag.Phone
        txtAddress.Text = _ParcelTag.Address
        txtNarration.Text = _ParcelTag.Narration
        cmdSave.Text = "&Save" : cmdSave.Location = New Point(200, 215)
        cmdCancel.Text = "&Cancel" : cmdCancel.Location = New Point(290, 215) : cmdCancel.Width = 80
        Controls.AddRange(New Control() {cmdSave, cmdCancel})
        CancelButton = cmdCancel
        LiveLineD20.DLLObjects.Skin.SkinForm(Me)
    End Sub

    ''' <summary>
    ''' Saves the details as the session's parcel tag (what Save does). A name is required.
    ''' </summary>
    Public Function Save(ByVal Name As String, ByVal Phone As String, ByVal Address As String, ByVal Narration As String) As Boolean
        If Name Is Nothing OrElse Name.Trim = Nothing Then Return False
        With _ParcelTag
            .BatchAutoID = _SessionAutoID
            .SalePoints = _SalePointTitle
            .Name = Name.Trim
            .Phone = Phone
            .Address = Address
            .Narration = Narration
            .OrderDateTime = DB.GetDateTime(0)
            .UserAutoID = CurrentUser.UserInfoAutoID
            .Update()
            _Result.ParcelTagAutoID = .ParcelTagAutoID
            _Result.GuestName = .Name
        End With
        Close()
        Return True
    End Function

    Public Shadows Function ShowDialog() As DialogResult
        If LiveLine20Functions.NoUI() Then Return DialogResult.Cancel
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>The saved parcel tag and name; ParcelTagAutoID is Nothing when nothing was saved.</summary>
    Public ReadOnly Property GetResult() As MyResults
        Get
            Return _Result
        End Get
    End Property

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        If Not Save(txtName.Text, txtPhone.Text, txtAddress.Text, txtNarration.Text) Then txtName.Focus()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

End Class
