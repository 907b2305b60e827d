' Loads one row of the tblInvoice30 table into an object, or fills the object with defaults, and
' writes it back as a single INSERT or UPDATE statement. Both constructors go through SetValues
' when a row is available, or through ResetValues when there is none. These methods set the hidden
' backing fields of the auto-properties directly. Update chooses between insert and update by
' whether InvoiceAutoID is empty, and Delete marks a row as deleted by key. Text values have each
' apostrophe turned into ´ on load and again before save, and every statement is built as literal
' SQL text and run through DLLObjects.DB. Errors in the constructors, SetValues, ResetValues and
' Update are passed to ShowError rather than thrown.
Imports LiveLineD20
Imports LiveLineD20.LiveLine20Functions

Public Class POS2InvoiceRowD
    Private _KeyAutoID As String

    ''' <summary>
    ''' Each auto-property has a hidden backing field named with a leading underscore, such as
    ''' _InvoiceAutoID. SetValues, ResetValues and Update read and write these fields directly, and
    ''' the properties themselves contain no logic.
    ''' </summary>
    Public Property InvoiceAutoID() As String
    Public Property GroupAutoID() As String
    Public Property SessionAutoID() As String
    Public Property CheckInDateTime() As DateTime
    Public Property UpdateDateTime() As DateTime
    Public Property InsertionDateTime() As DateTime
    Public Property SalePointTitle() As String
    Public Property InvoiceNumber() As String
    Public Property SalePersonAutoID() As String
    Public Property SectionAutoID() As String
    Public Property InvoiceStatusID() As Integer
    Public Property InvoiceTypeID() As Integer
    Public Property InvoiceGroupID() As Integer
    Public Property ItemCategoryID() As Integer
    Public Property ItemGroupID() As Integer
    Public Property ItemSubGroupID() As Integer
    Public Property ItemAutoID() As String
    Public Property ItemDAutoID() As String
    Public Property SubItemID() As Integer
    Public Property FullItemName() As String
    Public Property ItemCode() As String
    Public Property DiscountApplicable() As Boolean
    Public Property ItemQuantity() As Double
    Public Property ItemPrice() As Double
    Public Property ItemAmount() As Double
    Public Property VATPercentage() As Double
    Public Property VATAmount() As Double
    Public Property ServiceTaxPercentage() As Double
    Public Property ServiceTaxAmount() As Double
    Public Property ServiceChargesPercentage() As Double
    Public Property ServiceChargeAmount() As Double
    Public Property DiscountPercentage() As Double
    Public Property DiscountAmount() As Double
    Public Property ItemNetAmount() As Double
    Public Property CounterID() As Integer
    Public Property OTNumber() As Double
    Public Property OTStatusID() As Integer
    Public Property OTTag() As String
    Public Property PriceListTitleID() As Integer
    Public Property UserAutoID() As String
    Public Property AuthenticationSignature() As String
    Public Property IsDeleted() As Boolean

    ''' <summary>
    ''' Finds the row whose InvoiceAutoID equals the key, skipping rows whose IsDeleted is set. A
    ''' key that was passed to Delete behaves like an unknown key: it yields a default object. That
    ''' object has an empty InvoiceAutoID, so the next Update inserts a new row with a new GUID
    ''' rather than the key given here.
    ''' </summary>
    Public Sub New(ByVal KeyAutoID As String)
        Try
            Dim dt As DataTable, SQL As String
            ' Doubling single quotes keeps the key inside the literal, so a key of ab'c is
            ' searched as the text ab'c.
            SQL = "SELECT TOP 1 * FROM tblInvoice30 WHERE InvoiceAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND IsDeleted=0"
            dt = DLLObjects.DB.LoadDataTable(SQL)
            If dt.Rows.Count = 0 Then
                ResetValues()
            Else
                SetValues(dt.Rows(0))
            End If
        Catch ex As Exception
            ' If the query itself fails, neither SetValues nor ResetValues runs. The fields then
            ' keep their type defaults: Nothing for text, zero, False, and Date.MinValue for the
            ' dates.
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Takes a row the caller has already fetched, with no IsDeleted check, so a soft-deleted row
    ''' is loaded as is. The row must contain every column that SetValues reads. A missing column
    ''' raises an error there, and every field after it keeps its default.
    ''' </summary>
    Public Sub New(ByVal drInvoiceDataRow As DataRow)
        Try
            If drInvoiceDataRow Is Nothing Then
                ResetValues()
            Else
                SetValues(drInvoiceDataRow)
            End If
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Private Sub SetValues(ByVal MyDataRow As DataRow)
        Try
            With MyDataRow
                ' DBNull.ToString gives an empty string, so a null text column is held as "". An
                ' apostrophe becomes ´, so "Chef's Special" is held as "Chef´s Special", and the
                ' value is not turned back when it is saved.
                _InvoiceAutoID = .Item("InvoiceAutoID").ToString.Replace("'", "´")
                _GroupAutoID = .Item("GroupAutoID").ToString.Replace("'", "´")
                _SessionAutoID = .Item("SessionAutoID").ToString.Replace("'", "´")
                ' Dates and the two Boolean columns are assigned without conversion; DBNull gives
                ' Date.MinValue or False. Any other value that cannot convert raises an error.
                ' Every field after that point then keeps its type default.
                _CheckInDateTime = If(IsDBNull(.Item("CheckInDateTime")), Date.MinValue, .Item("CheckInDateTime"))
                _UpdateDateTime = If(IsDBNull(.Item("UpdateDateTime")), Date.MinValue, .Item("UpdateDateTime"))
                _InsertionDateTime = If(IsDBNull(.Item("InsertionDateTime")), Date.MinValue, .Item("InsertionDateTime"))
                _SalePointTitle = .Item("SalePointTitle").ToString.Replace("'", "´")
                _InvoiceNumber = .Item("InvoiceNumber").ToString.Replace("'", "´")
                _SalePersonAutoID = .Item("SalePersonAutoID").ToString.Replace("'", "´")
                _SectionAutoID = .Item("SectionAutoID").ToString.Replace("'", "´")
                ' For a text value, Val reads only up to the first character it cannot parse and
                ' always takes a period as the decimal point, so "1,5" gives 1. Val returns a
                ' Double, and the Integer fields take it with rounding to nearest and halves to
                ' even, so 2.5 gives 2 and 3.5 gives 4.
                _InvoiceStatusID = Val(.Item("InvoiceStatusID"))
                _InvoiceTypeID = Val(.Item("InvoiceTypeID"))
                _InvoiceGroupID = Val(.Item("InvoiceGroupID"))
                _ItemCategoryID = Val(.Item("ItemCategoryID"))
                _ItemGroupID = Val(.Item("ItemGroupID"))
                _ItemSubGroupID = Val(.Item("ItemSubGroupID"))
                _ItemAutoID = .Item("ItemAutoID").ToString.Replace("'", "´")
                _ItemDAutoID = .Item("ItemDAutoID").ToString.Replace("'", "´")
                _SubItemID = Val(.Item("SubItemID"))
                _FullItemName = .Item("FullItemName").ToString.Replace("'", "´")
                _ItemCode = .Item("ItemCode").ToString.Replace("'", "´")
                _DiscountApplicable = If(IsDBNull(.Item("DiscountApplicable")), False, .Item("DiscountApplicable"))
                ' Quantities, prices, amounts and percentages are Doubles, so fractions such as
                ' 0.5 are kept as read.
                _ItemQuantity = Val(.Item("ItemQuantity"))
                _ItemPrice = Val(.Item("ItemPrice"))
                _ItemAmount = Val(.Item("ItemAmount"))
                _VATPercentage = Val(.Item("VATPercentage"))
                _VATAmount = Val(.Item("VATAmount"))
                _ServiceTaxPercentage = Val(.Item("ServiceTaxPercentage"))
                _ServiceTaxAmount = Val(.Item("ServiceTaxAmount"))
                _ServiceChargesPercentage = Val(.Item("ServiceChargesPercentage"))
                _ServiceChargeAmount = Val(.Item("ServiceChargeAmount"))
                _DiscountPercentage = Val(.Item("DiscountPercentage"))
                _DiscountAmount = Val(.Item("DiscountAmount"))
                _ItemNetAmount = Val(.Item("ItemNetAmount"))
                _CounterID = Val(.Item("CounterID"))
                _OTNumber = Val(.Item("OTNumber"))
                _OTStatusID = Val(.Item("OTStatusID"))
                _OTTag = .Item("OTTag").ToString.Replace("'", "´")
                _PriceListTitleID = Val(.Item("PriceListTitleID"))
                _UserAutoID = .Item("UserAutoID").ToString.Replace("'", "´")
                ' The signature is the only text column kept exactly as read, apostrophes
                ' included. Update doubles its apostrophes inside the literal instead of replacing
                ' them.
                _AuthenticationSignature = .Item("AuthenticationSignature").ToString
                _IsDeleted = If(IsDBNull(.Item("IsDeleted")), False, .Item("IsDeleted"))
            End With
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Private Sub ResetValues()
        Try
            ' Asks the database server for its current time, so all three dates of a new object
            ' share one server timestamp. If this call fails, no field below is set and all keep
            ' their type defaults.
            Dim ServerDateTime As Date = DLLObjects.DB.GetDateTime(0)
            ' Text fields set to Nothing are later written by Update as empty quoted strings. A
            ' Nothing InvoiceAutoID counts as empty, which sends the next Update down the insert
            ' path.
            _InvoiceAutoID = Nothing
            _GroupAutoID = Nothing
            _SessionAutoID = Nothing
            _CheckInDateTime = ServerDateTime
            _UpdateDateTime = ServerDateTime
            _InsertionDateTime = ServerDateTime
            _SalePointTitle = Nothing
            _InvoiceNumber = Nothing
            _SalePersonAutoID = Nothing
            _SectionAutoID = Nothing
            _InvoiceStatusID = 0
            _InvoiceTypeID = 0
            _InvoiceGroupID = 0
            _ItemCategoryID = 0
            _ItemGroupID = 0
            _ItemSubGroupID = 0
            _ItemAutoID = Nothing
            _ItemDAutoID = Nothing
            _SubItemID = 0
            _FullItemName = Nothing
            _ItemCode = Nothing
            _DiscountApplicable = False
            _ItemQuantity = 0
            _ItemPrice = 0
            _ItemAmount = 0
            _VATPercentage = 0
            _VATAmount = 0
            _ServiceTaxPercentage = 0
            _ServiceTaxAmount = 0
            _ServiceChargesPercentage = 0
            _ServiceChargeAmount = 0
            _DiscountPercentage = 0
            _DiscountAmount = 0
            _ItemNetAmount = 0
            _CounterID = 0
            _OTNumber = 0
            _OTStatusID = 0
            _OTTag = Nothing
            _PriceListTitleID = 0
            _UserAutoID = Nothing
            _AuthenticationSignature = Nothing
            ' Assigning Nothing to a Boolean gives False.
            _IsDeleted = Nothing
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Saves the whole object as one statement. The insert path and the update path both write
    ''' every column from the current field values, so any field left at a default overwrites the
    ''' stored value.
    ''' </summary>
    Public Sub Update()
        ' Declared outside the Try block so that the Catch block can still tell whether an insert
        ' was being attempted.
        Dim IsNewRow As Boolean = False
        Try
            Dim MyQuery As String

            ' These replacements change the object's own fields, so after Update the caller sees ´
            ' wherever there was an apostrophe. In VB a string compared with Nothing treats
            ' Nothing as "", so empty fields are skipped, which changes nothing.
            If _InvoiceAutoID <> Nothing Then _InvoiceAutoID = _InvoiceAutoID.ToString.Replace("'", "´")
            If _GroupAutoID <> Nothing Then _GroupAutoID = _GroupAutoID.ToString.Replace("'", "´")
            If _SessionAutoID <> Nothing Then _SessionAutoID = _SessionAutoID.ToString.Replace("'", "´")
            If _SalePointTitle <> Nothing Then _SalePointTitle = _SalePointTitle.ToString.Replace("'", "´")
            If _InvoiceNumber <> Nothing Then _InvoiceNumber = _InvoiceNumber.ToString.Replace("'", "´")
            If _SalePersonAutoID <> Nothing Then _SalePersonAutoID = _SalePersonAutoID.ToString.Replace("'", "´")
            If _SectionAutoID <> Nothing Then _SectionAutoID = _SectionAutoID.ToString.Replace("'", "´")
            If _ItemAutoID <> Nothing Then _ItemAutoID = _ItemAutoID.ToString.Replace("'", "´")
            If _ItemDAutoID <> Nothing Then _ItemDAutoID = _ItemDAutoID.ToString.Replace("'", "´")
            If _FullItemName <> Nothing Then _FullItemName = _FullItemName.ToString.Replace("'", "´")
            If _ItemCode <> Nothing Then _ItemCode = _ItemCode.ToString.Replace("'", "´")
            If _OTTag <> Nothing Then _OTTag = _OTTag.ToString.Replace("'", "´")
            If _UserAutoID <> Nothing Then _UserAutoID = _UserAutoID.ToString.Replace("'", "´")

            ' With +=, a Nothing string counts as empty, so the first append leaves just the
            ' appended text.
            MyQuery = Nothing

            ' This test is True for both Nothing and "". An object from ResetValues, or one loaded
            ' from a row with an empty InvoiceAutoID, takes the insert branch and gets a new GUID.
            If _InvoiceAutoID = Nothing Then
                ' The new GUID is stored on the object before the query runs. The caller can read
                ' the new line's key from InvoiceAutoID after a successful save.
                _InvoiceAutoID = Guid.NewGuid.ToString
                IsNewRow = True
                ' The column list and the VALUES list below must name the same columns in the same
                ' order. A new property has to be added to both lists and to the UPDATE branch.
                MyQuery += "INSERT INTO [tblInvoice30]("
                MyQuery += "InvoiceAutoID,"
                MyQuery += "GroupAutoID,"
                MyQuery += "SessionAutoID,"
                MyQuery += "CheckInDateTime,"
                MyQuery += "UpdateDateTime,"
                MyQuery += "InsertionDateTime,"
                MyQuery += "SalePointTitle,"
                MyQuery += "InvoiceNumber,"
                MyQuery += "SalePersonAutoID,"
                MyQuery += "SectionAutoID,"
                MyQuery += "InvoiceStatusID,"
                MyQuery += "InvoiceTypeID,"
                MyQuery += "InvoiceGroupID,"
                MyQuery += "ItemCategoryID,"
                MyQuery += "ItemGroupID,"
                MyQuery += "ItemSubGroupID,"
                MyQuery += "ItemAutoID,"
                MyQuery += "ItemDAutoID,"
                MyQuery += "SubItemID,"
                MyQuery += "FullItemName,"
                MyQuery += "ItemCode,"
                MyQuery += "DiscountApplicable,"
                MyQuery += "ItemQuantity,"
                MyQuery += "ItemPrice,"
                MyQuery += "ItemAmount,"
                MyQuery += "VATPercentage,"
                MyQuery += "VATAmount,"
                MyQuery += "ServiceTaxPercentage,"
                MyQuery += "ServiceTaxAmount,"
                MyQuery += "ServiceChargesPercentage,"
                MyQuery += "ServiceChargeAmount,"
                MyQuery += "DiscountPercentage,"
                MyQuery += "DiscountAmount,"
                MyQuery += "ItemNetAmount,"
                MyQuery += "CounterID,"
                MyQuery += "OTNumber,"
                MyQuery += "OTStatusID,"
                MyQuery += "OTTag,"
                MyQuery += "PriceListTitleID,"
                MyQuery += "UserAutoID,"
                MyQuery += "AuthenticationSignature,"
                MyQuery += "IsDeleted"
                MyQuery += ") VALUES("
                MyQuery += "'" & _InvoiceAutoID & "',"
                ' A field holding Nothing joins the text as empty, so it is stored as '' and not
                ' as NULL.
                MyQuery += "'" & _GroupAutoID & "',"
                MyQuery += "'" & _SessionAutoID & "',"
                ' Day, abbreviated month name, four-digit year and 24-hour time to the second.
                ' Fractions of a second are dropped, and the month name comes from the invariant
                ' culture.
                MyQuery += "'" & _CheckInDateTime.ToString("dd-MMM-yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                MyQuery += "'" & _UpdateDateTime.ToString("dd-MMM-yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                MyQuery += "'" & _InsertionDateTime.ToString("dd-MMM-yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                MyQuery += "'" & _SalePointTitle & "',"
                MyQuery += "'" & _InvoiceNumber & "',"
                MyQuery += "'" & _SalePersonAutoID & "',"
                MyQuery += "'" & _SectionAutoID & "',"
                ' Whole numbers become text through the current culture's formatting; fractional
                ' values use the invariant culture.
                MyQuery += _InvoiceStatusID & ","
                MyQuery += _InvoiceTypeID & ","
                MyQuery += _InvoiceGroupID & ","
                MyQuery += _ItemCategoryID & ","
                MyQuery += _ItemGroupID & ","
                MyQuery += _ItemSubGroupID & ","
                MyQuery += "'" & _ItemAutoID & "',"
                MyQuery += "'" & _ItemDAutoID & "',"
                MyQuery += _SubItemID & ","
                MyQuery += "'" & _FullItemName & "',"
                MyQuery += "'" & _ItemCode & "',"
                MyQuery += _DiscountApplicable & ","
                ' With the invariant culture the decimal separator is always a period, so 2.5 is
                ' written as 2.5 on every machine, even where the current culture uses a comma.
                MyQuery += _ItemQuantity.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _ItemPrice.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _ItemAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _VATPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _VATAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _ServiceTaxPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _ServiceTaxAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _ServiceChargesPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _ServiceChargeAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _DiscountPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _DiscountAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _ItemNetAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _CounterID & ","
                MyQuery += _OTNumber.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += _OTStatusID & ","
                MyQuery += "'" & _OTTag & "',"
                MyQuery += _PriceListTitleID & ","
                MyQuery += "'" & _UserAutoID & "',"
                ' Doubling the apostrophes keeps a signature such as a'b intact, because the
                ' literal 'a''b' is read by the server as a'b.
                MyQuery += "'" & Replace(_AuthenticationSignature, "'", "''") & "',"
                MyQuery += CStr(_IsDeleted)
                MyQuery += ")"
            Else
                ' Every column is rewritten, InvoiceAutoID included, which is set to its own
                ' value. The WHERE clause has no IsDeleted filter, so a soft-deleted row loaded
                ' through the DataRow constructor is still overwritten, including its IsDeleted
                ' value.
                MyQuery += "UPDATE [tblInvoice30] SET "
                MyQuery += "InvoiceAutoID='" & _InvoiceAutoID & "',"
                MyQuery += "GroupAutoID='" & _GroupAutoID & "',"
                MyQuery += "SessionAutoID='" & _SessionAutoID & "',"
                ' A date that SetValues loaded from DBNull as Date.MinValue is written back here
                ' as '01-Jan-0001 00:00:00'.
                MyQuery += "CheckInDateTime='" & _CheckInDateTime.ToString("dd-MMM-yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                MyQuery += "UpdateDateTime='" & _UpdateDateTime.ToString("dd-MMM-yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                MyQuery += "InsertionDateTime='" & _InsertionDateTime.ToString("dd-MMM-yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                MyQuery += "SalePointTitle='" & _SalePointTitle & "',"
                MyQuery += "InvoiceNumber='" & _InvoiceNumber & "',"
                MyQuery += "SalePersonAutoID='" & _SalePersonAutoID & "',"
                MyQuery += "SectionAutoID='" & _SectionAutoID & "',"
                MyQuery += "InvoiceStatusID=" & _InvoiceStatusID & ","
                MyQuery += "InvoiceTypeID=" & _InvoiceTypeID & ","
                MyQuery += "InvoiceGroupID=" & _InvoiceGroupID & ","
                MyQuery += "ItemCategoryID=" & _ItemCategoryID & ","
                MyQuery += "ItemGroupID=" & _ItemGroupID & ","
                MyQuery += "ItemSubGroupID=" & _ItemSubGroupID & ","
                MyQuery += "ItemAutoID='" & _ItemAutoID & "',"
                MyQuery += "ItemDAutoID='" & _ItemDAutoID & "',"
                MyQuery += "SubItemID=" & _SubItemID & ","
                MyQuery += "FullItemName='" & _FullItemName & "',"
                MyQuery += "ItemCode='" & _ItemCode & "',"
                MyQuery += "DiscountApplicable=" & _DiscountApplicable & ","
                MyQuery += "ItemQuantity=" & _ItemQuantity.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "ItemPrice=" & _ItemPrice.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "ItemAmount=" & _ItemAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "VATPercentage=" & _VATPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "VATAmount=" & _VATAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "ServiceTaxPercentage=" & _ServiceTaxPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "ServiceTaxAmount=" & _ServiceTaxAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "ServiceChargesPercentage=" & _ServiceChargesPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "ServiceChargeAmount=" & _ServiceChargeAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "DiscountPercentage=" & _DiscountPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "DiscountAmount=" & _DiscountAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "ItemNetAmount=" & _ItemNetAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "CounterID=" & _CounterID & ","
                MyQuery += "OTNumber=" & _OTNumber.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                MyQuery += "OTStatusID=" & _OTStatusID & ","
                MyQuery += "OTTag='" & _OTTag & "',"
                MyQuery += "PriceListTitleID=" & _PriceListTitleID & ","
                MyQuery += "UserAutoID='" & _UserAutoID & "',"
                MyQuery += "AuthenticationSignature='" & Replace(_AuthenticationSignature, "'", "''") & "',"
                MyQuery += "IsDeleted=" & _IsDeleted
                ' The key matched here had its apostrophes replaced with ´ above, so it matches
                ' the stored key only if that key was saved the same way.
                MyQuery += " WHERE InvoiceAutoID = '" & _InvoiceAutoID & "'"
            End If

            ' Each call runs exactly one statement. Saving several invoice lines means one call
            ' per object, with nothing grouping those calls together.
            DLLObjects.DB.Execute(MyQuery)
        Catch ex As Exception
            ShowError(Err())
            ' Clearing the GUID after a failed insert returns the object to the empty-key state.
            ' Calling Update again then tries a new insert with a fresh GUID, instead of updating
            ' a row that was never written. The same happens if the failure came while the query
            ' text was being built.
            If IsNewRow Then _InvoiceAutoID = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Marks a row as deleted by the key passed in, not by this object's InvoiceAutoID, and leaves
    ''' this object's IsDeleted field unchanged. As a result, calling Delete with the object's own
    ''' key and then calling Update writes the object's IsDeleted value back, which is False for a
    ''' row loaded through the key constructor. This method has no Try block, so an error from
    ''' Execute reaches the caller.
    ''' </summary>
    Public Sub Delete(KeyAutoID As String)
        Dim MyQuery As String
        ' Quotes are doubled here, as in the key constructor. Once this statement has run, that
        ' constructor no longer finds the row, because it filters on IsDeleted=0.
        MyQuery = "UPDATE tblInvoice30 SET IsDeleted=1 WHERE InvoiceAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DLLObjects.DB.Execute(MyQuery)
    End Sub

End Class
