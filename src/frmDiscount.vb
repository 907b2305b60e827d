Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' Asks for a discount: a number, as a percentage or as an amount (the % / Rs button switches).
''' </summary>
Public Class frmDiscount
    Inherits System.Windows.Forms.Form

    Public Structure MyResults
        Dim ReturnType As MyReturnType
        Dim DiscountValue As Double
        Dim DiscountType As AppEnums.PrecentageAmountModeID
    End Structure

    Private _Results As MyResults
    Private WithEvents txtValue As New TextBox
    Private WithEvents cmdType As New Button
    Private WithEvents cmdOK As New Button
    Private WithEvents cmdCancel As New Button

    Public Sub New(ByVal Caption As String, ByVal DefaultValue As Object, Optional ByVal Unused As Object = Nothing)
        _Results.ReturnType = MyReturnType.Cancel
        _Results.DiscountType = AppEnums.PrecentageAmountModeID.PERCENTAGE
        Text = Caption
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(260, 90)
        Dim lblCaption As New Label With {.Text = Caption, .Location = New Point(10, 8), .Size = New Size(240, 18)}
        txtValue.Location = New Point(10, 30) : txtValue.Size = New Size(180, 22)
        txtValue.TextAlign = HorizontalAlignment.Right
        txtValue.Text = Val(DefaultValue & "").ToString
        cmdType.Text = "%" : cmdType.Location = New Point(196, 29) : cmdType.Size = New Size(54, 24)
        cmdOK.Text = "&OK" : cmdOK.Location = New Point(80, 60)
        cmdCancel.Text = "&Cancel" : cmdCancel.Location = New Point(170, 60) : cmdCancel.Size = New Size(80, 24)
        Controls.AddRange(New Control() {lblCaption, txtValue, cmdType, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        LiveLineD20.DLLObjects.Skin.SkinForm(Me)
    End Sub

    ''' <summary>Takes the value in the given mode (what OK does).</summary>
    Public Sub Accept(ByVal Value As String, ByVal DiscountType As AppEnums.PrecentageAmountModeID)
        _Results.ReturnType = MyReturnType.Retrieved
        _Results.DiscountValue = Val((Value & "").Replace(",", ""))
        _Results.DiscountType = DiscountType
        Close()
    End Sub

    Public Shadows Function ShowDialog() As DialogResult
        If LiveLine20Functions.NoUI() Then Return DialogResult.Cancel
        Return MyBase.ShowDialog()
    End Function

    Public ReadOnly Property GetResults() As MyResults
        Get
            Return _Results
        End Get
    End Property

    Private Sub cmdType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdType.Click
        If _Results.DiscountType = AppEnums.PrecentageAmountModeID.PERCENTAGE Then
            _Results.DiscountType = AppEnums.PrecentageAmountModeID.AMOUNT
            cmdType.Text = "Rs"
        Else
            _Results.DiscountType = AppEnums.PrecentageAmountModeID.PERCENTAGE
            cmdType.Text = "%"
        End If
    End Sub

    Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtValue.KeyPress
        If Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "."c OrElse Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Accept(txtValue.Text, _Results.DiscountType)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

End Class
