' Maps one row of tblInvoice30 to an object and writes it back. An instance is filled either by
' querying the table for a non-deleted row with a given InvoiceAutoID or from a DataRow the caller
' already holds. Both paths go through SetValues, or through ResetValues when there is nothing to
' load. Update then chooses INSERT or UPDATE by whether InvoiceAutoID is empty and builds the
' statement by concatenating the field values. Delete only flags a row as deleted. Errors in the
' constructors, SetValues, ResetValues and Update are passed to ShowError instead of being thrown.
Imports LiveLineD20
Imports LiveLineD20.LiveLine20Functions
Public Class InvoiceRowD
    Private _KeyAutoID As String
    ''' <summary>
    ''' Each auto-implemented property below has a backing field named with a leading underscore.
    ''' SetValues, ResetValues and Update read and write those fields directly, so the property
    ''' accessors are bypassed inside this class.
    ''' </summary>
    Public Property InvoiceAutoID() As String
    Public Property GroupAutoID() As String
    Public Property SessionAutoID() As String
    Public Property CheckInDateTime() As Date
    Public Property UpdateDateTime() As Date
    Public Property InsertionDateTime() As Date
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
    ''' <summary>
    ''' DiscountApplicable and IsDeleted are read in SetValues without Val. The column value is
    ''' converted implicitly, and a value that cannot convert raises an error that SetValues
    ''' catches.
    ''' </summary>
    Public Property DiscountApplicable() As Integer
    ''' <summary>
    ''' The Double fields from here on are written with the invariant culture in Update, so their
    ''' decimal point is always a period in the SQL text.
    ''' </summary>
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
    Public Property IsDeleted() As Integer

    'Constructor that retrieves Invoice values based on a Query
    Public Sub New(ByVal KeyAutoID As String)
        Try
            Dim dtTable As DataTable
            ' Quotes in the key are doubled, so a key O'B is sent as 'O''B'. Only rows with
            ' IsDeleted=0 match, so a row flagged by Delete loads as though it did not exist. If
            ' the key is duplicated, TOP 1 keeps one row.
            Dim sql As String = "SELECT TOP 1 * FROM tblInvoice30 WHERE InvoiceAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND " & _
                                "IsDeleted=0"
            dtTable = DLLObjects.DB.LoadDataTable(sql)
            'if there is no row found then set the default values
            If dtTable.Rows.Count = 0 Then
                ' With no matching row the key stays Nothing. A later Update therefore inserts a
                ' row under a new GUID, not under the key that was asked for.
                ResetValues()
            Else
                SetValues(dtTable.Rows(0))
            End If
        Catch ex As Exception
            ' If the query fails, the fields keep their type defaults: Nothing strings, zero
            ' numbers and the minimum Date. The empty key again leads Update to insert.
            ShowError(Err)
        End Try
    End Sub
    'Constructor that retrieves Invoice values based on a DataRow (for fast performance) - eg. in a loop from a table/view
    Public Sub New(ByVal drInvoiceDataRow As DataRow)
        Try
            'if no DataRow is sent then reset the values
            If drInvoiceDataRow Is Nothing Then
                ' A missing DataRow gives the same blank, insert-ready state as a key that finds
                ' nothing.
                ResetValues()
            Else
                ' The row must hold every column that SetValues reads. A missing column raises an
                ' error inside SetValues, which catches it itself.
                SetValues(drInvoiceDataRow)
            End If

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the row's columns into the backing fields. Each apostrophe in a string column is
    ''' replaced by an acute accent so Update can place the value between single quotes. For
    ''' example, Chef's Special becomes Chef´s Special, and that changed text is what a later Update
    ''' stores.
    ''' </summary>
    Private Sub SetValues(ByVal MyDataRow As DataRow)
        Try
            ' Assignments run in the order shown. If one fails, for example a date column holding
            ' DBNull, every field after it keeps its previous value.
            With MyDataRow
                Me._InvoiceAutoID = .Item("InvoiceAutoID").ToString.Replace("'", "´")
                Me._GroupAutoID = .Item("GroupAutoID").ToString.Replace("'", "´")
                Me._SessionAutoID = .Item("SessionAutoID").ToString.Replace("'", "´")
                Me._CheckInDateTime = .Item("CheckInDateTime")
                Me._UpdateDateTime = .Item("UpdateDateTime")
                Me._InsertionDateTime = .Item("InsertionDateTime")
                Me._SalePointTitle = .Item("SalePointTitle").ToString.Replace("'", "´")
                Me._InvoiceNumber = .Item("InvoiceNumber").ToString.Replace("'", "´")
                Me._SalePersonAutoID = .Item("SalePersonAutoID").ToString.Replace("'", "´")
                Me._SectionAutoID = .Item("SectionAutoID").ToString.Replace("'", "´")
                ' Val returns a Double, which is converted implicitly when the target field is an
                ' Integer.
                Me._InvoiceStatusID = Val(.Item("InvoiceStatusID"))
                Me._InvoiceTypeID = Val(.Item("InvoiceTypeID"))
                Me._InvoiceGroupID = Val(.Item("InvoiceGroupID"))
                Me._ItemCategoryID = Val(.Item("ItemCategoryID"))
                Me._ItemGroupID = Val(.Item("ItemGroupID"))
                Me._ItemSubGroupID = Val(.Item("ItemSubGroupID"))
                Me._ItemAutoID = .Item("ItemAutoID").ToString.Replace("'", "´")
                Me._ItemDAutoID = .Item("ItemDAutoID").ToString.Replace("'", "´")
                Me._SubItemID = Val(.Item("SubItemID"))
                Me._FullItemName = .Item("FullItemName").ToString.Replace("'", "´")
                Me._DiscountApplicable = .Item("DiscountApplicable")
                Me._ItemQuantity = Val(.Item("ItemQuantity"))
                Me._ItemPrice = Val(.Item("ItemPrice"))
                Me._ItemAmount = Val(.Item("ItemAmount"))
                Me._VATPercentage = Val(.Item("VATPercentage"))
                Me._VATAmount = Val(.Item("VATAmount"))
                Me._ServiceTaxPercentage = Val(.Item("ServiceTaxPercentage"))
                Me._ServiceTaxAmount = Val(.Item("ServiceTaxAmount"))
                Me._ServiceChargesPercentage = Val(.Item("ServiceChargesPercentage"))
                Me._ServiceChargeAmount = Val(.Item("ServiceChargeAmount"))
                Me._DiscountPercentage = Val(.Item("DiscountPercentage"))
                Me._DiscountAmount = Val(.Item("DiscountAmount"))
                Me._ItemNetAmount = Val(.Item("ItemNetAmount"))
                Me._CounterID = Val(.Item("CounterID"))
                Me._OTNumber = Val(.Item("OTNumber"))
                Me._OTStatusID = Val(.Item("OTStatusID"))
                Me._OTTag = .Item("OTTag").ToString.Replace("'", "´")
                Me._PriceListTitleID = Val(.Item("PriceListTitleID"))
                Me._UserAutoID = .Item("UserAutoID").ToString.Replace("'", "´")
                ' The signature is copied unchanged. Update doubles its quotes instead, so its
                ' exact text survives the round trip.
                Me._AuthenticationSignature = .Item("AuthenticationSignature").ToString
                Me._IsDeleted = .Item("IsDeleted")
            End With
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    Private Sub ResetValues()
        Try
            ' All three dates receive the same value from a single GetDateTime call.
            Dim CurrentDate As Date = DLLObjects.DB.GetDateTime(0)
            ' A Nothing key is what makes Update take the INSERT branch.
            Me._InvoiceAutoID = Nothing
            Me._GroupAutoID = Nothing
            Me._SessionAutoID = Nothing
            Me._CheckInDateTime = CurrentDate
            Me._UpdateDateTime = CurrentDate
            Me._InsertionDateTime = CurrentDate
            Me._SalePointTitle = Nothing
            Me._InvoiceNumber = Nothing
            Me._SalePersonAutoID = Nothing
            Me._SectionAutoID = Nothing
            ' Assigning Nothing to an Integer or Double field stores 0. Numeric fields are
            ' therefore written as 0 rather than NULL.
            Me._InvoiceStatusID = Nothing
            Me._InvoiceTypeID = Nothing
            Me._InvoiceGroupID = Nothing
            Me._ItemCategoryID = Nothing
            Me._ItemGroupID = Nothing
            Me._ItemSubGroupID = Nothing
            Me._ItemAutoID = Nothing
            Me._ItemDAutoID = Nothing
            Me._SubItemID = Nothing
            Me._FullItemName = Nothing
            Me._DiscountApplicable = Nothing
            Me._ItemQuantity = Nothing
            Me._ItemPrice = Nothing
            Me._ItemAmount = Nothing
            Me._VATPercentage = Nothing
            Me._VATAmount = Nothing
            Me._ServiceTaxPercentage = Nothing
            Me._ServiceTaxAmount = Nothing
            Me._ServiceChargesPercentage = Nothing
            Me._ServiceChargeAmount = Nothing
            Me._DiscountPercentage = Nothing
            Me._DiscountAmount = Nothing
            Me._ItemNetAmount = Nothing
            Me._CounterID = Nothing
            Me._OTNumber = Nothing
            Me._OTStatusID = Nothing
            Me._OTTag = Nothing
            Me._PriceListTitleID = Nothing
            Me._UserAutoID = Nothing
            Me._AuthenticationSignature = Nothing
            Me._IsDeleted = Nothing
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    Public Sub Update()
        Dim IsNewRow As Boolean = False
        Try
            ' The replacement is applied again because callers may set the properties after
            ' loading. Comparing a String with Nothing also treats an empty string as Nothing, so
            ' empty strings are skipped.
            If Me._InvoiceAutoID <> Nothing Then Me._InvoiceAutoID = Me._InvoiceAutoID.ToString.Replace("'", "´")
            If Me._GroupAutoID <> Nothing Then Me._GroupAutoID = Me._GroupAutoID.ToString.Replace("'", "´")
            If Me._SessionAutoID <> Nothing Then Me._SessionAutoID = Me._SessionAutoID.ToString.Replace("'", "´")
            If Me._SalePointTitle <> Nothing Then Me._SalePointTitle = Me._SalePointTitle.ToString.Replace("'", "´")
            If Me._InvoiceNumber <> Nothing Then Me._InvoiceNumber = Me._InvoiceNumber.ToString.Replace("'", "´")
            If Me._SalePersonAutoID <> Nothing Then Me._SalePersonAutoID = Me._SalePersonAutoID.ToString.Replace("'", "´")
            If Me._SectionAutoID <> Nothing Then Me._SectionAutoID = Me._SectionAutoID.ToString.Replace("'", "´")
            If Me._ItemAutoID <> Nothing Then Me._ItemAutoID = Me._ItemAutoID.ToString.Replace("'", "´")
            If Me._ItemDAutoID <> Nothing Then Me._ItemDAutoID = Me._ItemDAutoID.ToString.Replace("'", "´")
            If Me._FullItemName <> Nothing Then Me._FullItemName = Me._FullItemName.ToString.Replace("'", "´")
            If Me._OTTag <> Nothing Then Me._OTTag = Me._OTTag.ToString.Replace("'", "´")
            If Me._UserAutoID <> Nothing Then Me._UserAutoID = Me._UserAutoID.ToString.Replace("'", "´")
            Dim sql As String = Nothing

            ' This test is true for both Nothing and an empty string, so an empty key also gets a
            ' fresh GUID.
            If Me._InvoiceAutoID = Nothing Then
                ' The new key is cleared again if the statement fails, so a later Update call
                ' inserts the line.
                Me._InvoiceAutoID = Guid.NewGuid.ToString
                ' Records that the key was generated here, so the Catch block can clear it again.
                IsNewRow = True
                ' A Nothing string concatenates as an empty string, so it is stored as '' rather
                ' than NULL. Dates use a day, abbreviated month name, year and 24-hour time
                ' pattern. Writing 12.5 with the invariant culture keeps the text 12.5. A comma
                ' separator would turn it into 12,5, adding a value and breaking the column count.
                sql = "INSERT INTO [tblInvoice30](InvoiceAutoID,GroupAutoID,SessionAutoID,CheckInDateTime,UpdateDateTime,InsertionDateTime,SalePointTitle,InvoiceNumber,SalePersonAutoID,SectionAutoID,InvoiceStatusID,InvoiceTypeID,InvoiceGroupID,ItemCategoryID,ItemGroupID,ItemSubGroupID,ItemAutoID,ItemDAutoID,SubItemID,FullItemName,DiscountApplicable,ItemQuantity,ItemPrice,ItemAmount,VATPercentage,VATAmount,ServiceTaxPercentage,ServiceTaxAmount,ServiceChargesPercentage,ServiceChargeAmount,DiscountPercentage,DiscountAmount,ItemNetAmount,CounterID,OTNumber,OTStatusID,OTTag,PriceListTitleID,UserAutoID,AuthenticationSignature,IsDeleted)" & _
                    " VALUES('" & Me._InvoiceAutoID & "','" & Me._GroupAutoID & "','" & Me._SessionAutoID & "','" & Format(Me._CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & Format(Me._UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & Format(Me._InsertionDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & Me._SalePointTitle & "','" & Me._InvoiceNumber & "','" & Me._SalePersonAutoID & "','" & Me._SectionAutoID & "'," & Me._InvoiceStatusID & "," & Me._InvoiceTypeID & "," & Me._InvoiceGroupID & "," & Me._ItemCategoryID & "," & Me._ItemGroupID & "," & Me._ItemSubGroupID & ",'" & Me._ItemAutoID & "','" & Me._ItemDAutoID & "'," & Me._SubItemID & ",'" & Me._FullItemName & "'," & Me._DiscountApplicable & "," & Me._ItemQuantity.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._ItemPrice.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._ItemAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._VATPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._VATAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._ServiceTaxPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._ServiceTaxAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._ServiceChargesPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._ServiceChargeAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._DiscountPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._DiscountAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._ItemNetAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._CounterID & "," & Me._OTNumber.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me._OTStatusID & ",'" & Me._OTTag & "'," & Me._PriceListTitleID & ",'" & Me._UserAutoID & "','" & Replace(Me._AuthenticationSignature, "'", "''") & "'," & Me._IsDeleted & ")"


            Else
                ' Every column is rewritten, including the key itself. The WHERE clause has no
                ' IsDeleted filter, so a flagged row is still updated and its IsDeleted takes the
                ' object's value. If no row has the key, the statement changes nothing.
                sql = "UPDATE [tblInvoice30] SET " & _
                "InvoiceAutoID='" & Me._InvoiceAutoID & "',GroupAutoID='" & Me._GroupAutoID & "',SessionAutoID='" & Me._SessionAutoID & "',CheckInDateTime='" & Format(Me._CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & "',UpdateDateTime='" & Format(Me._UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & "',InsertionDateTime='" & Format(Me._InsertionDateTime, "dd-MMM-yyyy HH:mm:ss") & "',SalePointTitle='" & Me._SalePointTitle & "',InvoiceNumber='" & Me._InvoiceNumber & "',SalePersonAutoID='" & Me._SalePersonAutoID & "',SectionAutoID='" & Me._SectionAutoID & "',InvoiceStatusID=" & Me._InvoiceStatusID & ",InvoiceTypeID=" & Me._InvoiceTypeID & ",InvoiceGroupID=" & Me._InvoiceGroupID & ",ItemCategoryID=" & Me._ItemCategoryID & ",ItemGroupID=" & Me._ItemGroupID & ",ItemSubGroupID=" & Me._ItemSubGroupID & ",ItemAutoID='" & Me._ItemAutoID & "',ItemDAutoID='" & Me._ItemDAutoID & "',SubItemID=" & Me._SubItemID & ",FullItemName='" & Me._FullItemName & "',DiscountApplicable=" & Me._DiscountApplicable & ",ItemQuantity=" & Me._ItemQuantity.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",ItemPrice=" & Me._ItemPrice.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",ItemAmount=" & Me._ItemAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",VATPercentage=" & Me._VATPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",VATAmount=" & Me._VATAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",ServiceTaxPercentage=" & Me._ServiceTaxPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",ServiceTaxAmount=" & Me._ServiceTaxAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",ServiceChargesPercentage=" & Me._ServiceChargesPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",ServiceChargeAmount=" & Me._ServiceChargeAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",DiscountPercentage=" & Me._DiscountPercentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",DiscountAmount=" & Me._DiscountAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",ItemNetAmount=" & Me._ItemNetAmount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",CounterID=" & Me._CounterID & ",OTNumber=" & Me._OTNumber.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",OTStatusID=" & Me._OTStatusID & ",OTTag='" & Me._OTTag & "',PriceListTitleID=" & Me._PriceListTitleID & ",UserAutoID='" & Me._UserAutoID & "',AuthenticationSignature='" & Replace(Me._AuthenticationSignature, "'", "''") & "',IsDeleted=" & Me._IsDeleted & " WHERE InvoiceAutoID = '" & Me._InvoiceAutoID & "'"

            End If
            ' One Execute call serves both branches. A failure lands in the Catch block below.
            DLLObjects.DB.Execute(sql)
        Catch ex As Exception
            ShowError(Err)
            If IsNewRow Then Me._InvoiceAutoID = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Acts on the key argument, not on this instance's key, and only sets IsDeleted=1. It has no
    ''' Try block, so errors reach the caller. The instance's fields are left as they were, so
    ''' calling Update on the same key afterwards writes the object's IsDeleted, often 0, back over
    ''' the flag.
    ''' </summary>
    Public Sub Delete(ByVal KeyAutoID As String)
        Dim sql As String = "UPDATE tblInvoice30 SET IsDeleted=1 WHERE InvoiceAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DLLObjects.DB.Execute(sql)
    End Sub
End Class
