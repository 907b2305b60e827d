Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' An open-price item typed in at the POS: name, invoice group, price, taxes and whether it takes
''' a discount.
''' </summary>
Public Class AddCustomItems
    Inherits System.Windows.Forms.Form

    Public Structure MyResults
        Dim ReturnType As MyReturnType
        Dim ItemName As String
        Dim InvoiceGroup As Integer
        Dim ItemPrice As Double
        Dim VAT As Double
        Dim ServiceTax As Double
        Dim ServiceCharges As Double
        Dim DiscountApplicable As Boolean
    End Structure

    Private _Results As MyResults
    Private txtItemName As New TextBox
    Private cmbInvoiceGroup As New ComboBox
    Private txtPrice As New TextBox
    Private txtVAT As New TextBox
    Private txtServiceTax As New TextBox
    Private txtServiceCharges As New TextBox
    Private chkDiscount As New CheckBox
    Private WithEvents cmdOK As New Button
    Private WithEvents cmdCancel As New Button

    Public Sub New()
        _Results.ReturnType = MyReturnType.Cancel
        Text = "Custom Item"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(340, 260)
        cmbInvoiceGroup.DropDownStyle = ComboBoxStyle.DropDownList
        cmbInvoiceGroup.DataSource = objBuffer.GetInvoiceGroups
        cmbInvoiceGroup.DisplayMember = "InvoiceGroupTitle"
        cmbInvoiceGroup.ValueMember = "InvoiceGroupID"
        Dim y As Integer = 10
        For Each Field As KeyValuePair(Of String, Control) In New KeyValuePair(Of String, Control)() {
                New KeyValuePair(Of String, Control)("Item Name", txtItemName), New KeyValuePair(Of String, Control)("Invoice Group", cmbInvoiceGroup),
                New KeyValuePair(Of String, Control)("Price", txtPrice), New KeyValuePair(Of String, Control)("VAT %", txtVAT),
                New KeyValuePair(Of String, Control)("Service Tax %", txtServiceTax), New KeyValuePair(Of String, Control)("Service Charge %", txtServiceCharges)}
            Controls.Add(New Label With {.Text = Field.Key, .Location = New Point(10, y + 3), .Size = New Size(110, 18)})
            Field.Value.Location = New Point(120, y) : Field.Value.Width = 210
            Controls.Add(Field.Value)
            y += 30
        Next
        chkDiscount.Text = "Discount Applicable" : chkDiscount.Location = New Point(120, y) : chkDiscount.Width = 210
        cmdOK.Text = "&OK" : cmdOK.Location = New Point(160, 225)
        cmdCancel.Text = "&Cancel" : cmdCancel.Location = New Point(250, 225) : cmdCancel.Width = 80
        Controls.AddRange(New Control() {chkDiscount, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        LiveLineD20.DLLObjects.Skin.SkinForm(Me)
    End Sub

    ''' <summary>Takes the item (what OK does); a name and a price above zero are required.</summary>
    Public Function Accept(ByVal ItemName As String, ByVal InvoiceGroup As Integer, ByVal ItemPrice As Double, ByVal VAT As Double, ByVal ServiceTax As Double, ByVal ServiceCharges As Double, ByVal DiscountApplicable As Boolean) As Boolean
        If ItemName Is Nothing OrElse ItemName.Trim = Nothing OrElse ItemPrice <= 0 Then Return False
        _Results = New MyResults With {.ReturnType = MyReturnType.VALUE_RETURNED, .ItemName = ItemName.Trim, .InvoiceGroup = InvoiceGroup,
                                       .ItemPrice = ItemPrice, .VAT = VAT, .ServiceTax = ServiceTax, .ServiceCharges = ServiceCharges,
                                       .DiscountApplicable = DiscountApplicable}
        Close()
        Return True
    End Function

    Public Shadows Function ShowDialog() As DialogResult
        If LiveLine20Functions.NoUI() Then Return DialogResult.Cancel
        Return MyBase.ShowDialog()
    End Function

    Public ReadOnly Property GetResults() As MyResults
        Get
            Return _Results
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        If Not Accept(txtItemName.Text, Val(cmbInvoiceGroup.SelectedValue & ""), Val(txtPrice.Text), Val(txtVAT.Text), Val(txtServiceTax.Text), Val(txtServiceCharges.Text), chkDiscount.Checked) Then txtItemName.Focus()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

End Class
