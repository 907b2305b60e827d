' Collects an off-menu item's name, price, invoice group, tax and charge percentages and discount
' flag in a modal dialog and hands them back through GetResults. The constructor lays out the
' fields with AddField and fills the invoice group list from objBuffer. Add checks the entries,
' copies them into _Results and closes. Cancel, Escape or closing the window leaves ReturnType at
' Cancel, so the caller shows the dialog and then checks ReturnType for VALUE_RETURNED before it
' uses the other fields.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

''' <summary>
''' An item that is not on the menu, entered at the POS: its name, price, invoice group, tax and
''' charge percentages and whether a discount applies. The caller builds the invoice line from
''' GetResults.
''' </summary>
Public Class AddCustomItems
    Inherits System.Windows.Forms.Form

    Public Structure MyResults
        Dim ReturnType As MyReturnType
        Dim ItemName As String
        Dim ItemPrice As Double
        Dim InvoiceGroup As Integer
        Dim DiscountApplicable As Integer
        Dim VAT As Double
        Dim ServiceTax As Double
        Dim ServiceCharges As Double
    End Structure

    ''' <summary>
    ''' Starts as Cancel so that every close other than a valid Add returns Cancel; AddItem fills
    ''' all the fields and sets VALUE_RETURNED together.
    ''' </summary>
    Private _Results As New MyResults With {.ReturnType = MyReturnType.Cancel}

    Private txtItemName As New TextBox
    Private txtItemPrice As New TextBox
    Private cmbInvoiceGroup As New ComboBox
    Private txtVAT As New TextBox
    Private txtServiceTax As New TextBox
    Private txtServiceCharges As New TextBox
    Private chkDiscountApplicable As New CheckBox

    Public Sub New()
        Me.Text = "Add Custom Item"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(360, 270)

        AddField("Item Name", txtItemName, 10)
        AddField("Price", txtItemPrice, 40)
        cmbInvoiceGroup.DropDownStyle = ComboBoxStyle.DropDownList
        AddField("Invoice Group", cmbInvoiceGroup, 70)
        AddField("VAT %", txtVAT, 100)
        AddField("Service Tax %", txtServiceTax, 130)
        AddField("Service Charge %", txtServiceCharges, 160)
        chkDiscountApplicable.Text = "Discount Applicable"
        chkDiscountApplicable.Checked = True
        AddField("", chkDiscountApplicable, 190)

        ' The list shows each group's title and yields its InvoiceGroupID as the selected value.
        cmbInvoiceGroup.DataSource = objBuffer.GetInvoiceGroups
        cmbInvoiceGroup.DisplayMember = "InvoiceGroupTitle"
        cmbInvoiceGroup.ValueMember = "InvoiceGroupID"

        Dim cmdAdd As New Button With {.Text = "&Add", .Location = New Point(160, 230), .Size = New Size(90, 28)}
        Dim cmdCancel As New Button With {.Text = "&Cancel", .Location = New Point(260, 230), .Size = New Size(90, 28)}
        AddHandler cmdAdd.Click, AddressOf AddItem
        AddHandler cmdCancel.Click, AddressOf CloseForm
        Me.Controls.Add(cmdAdd)
        Me.Controls.Add(cmdCancel)
        Me.AcceptButton = cmdAdd
        Me.CancelButton = cmdCancel
    End Sub

    ''' <summary>
    ''' Puts the caption at x 10, 3 px lower than its box so the texts line up, and the box at x
    ''' 125, 225 wide; the constructor spaces the rows 30 px apart.
    ''' </summary>
    Private Sub AddField(ByVal Caption As String, ByVal Box As Control, ByVal Top As Integer)
        Me.Controls.Add(New Label With {.Text = Caption, .Location = New Point(10, Top + 3), .Size = New Size(110, 20)})
        Box.Location = New Point(125, Top)
        Box.Width = 225
        Me.Controls.Add(Box)
    End Sub

    ''' <summary>A name, a price above zero and an invoice group are needed.</summary>
    Private Sub AddItem(ByVal sender As Object, ByVal e As EventArgs)
        ' Val reads the leading number of the text, so "12.5abc" gives 12.5, while "" or "abc"
        ' gives 0 and is refused; a name of only spaces trims to empty and also fails.
        If txtItemName.Text.Trim = Nothing Or Val(txtItemPrice.Text) <= 0 Or cmbInvoiceGroup.SelectedValue Is Nothing Then
            Dim ob As New MessageBox2("Enter the item name, a price and the invoice group.", "Add Custom Item", MessageBox2.MessageIcons.STOP, bBeep, 10, Nothing, False)
            ob.ShowDialog()
            Exit Sub
        End If
        With _Results
            .ItemName = txtItemName.Text.Trim
            .ItemPrice = Val(txtItemPrice.Text)
            ' SelectedValue is the bound InvoiceGroupID, converted through its text.
            .InvoiceGroup = Val(cmbInvoiceGroup.SelectedValue.ToString)
            ' Stored as the integer 1 or 0, the same kind of flag that ItemD.DiscountApplicable
            ' holds.
            .DiscountApplicable = If(chkDiscountApplicable.Checked, 1, 0)
            ' A blank percentage box gives 0.
            .VAT = Val(txtVAT.Text)
            .ServiceTax = Val(txtServiceTax.Text)
            .ServiceCharges = Val(txtServiceCharges.Text)
            .ReturnType = MyReturnType.VALUE_RETURNED
        End With
        Me.Close()
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns a copy of the structure, so read it after the dialog has closed.
    ''' </summary>
    Public ReadOnly Property GetResults() As MyResults
        Get
            Return _Results
        End Get
    End Property

End Class
