Imports System.IO
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions
Public Class ExciseReports


#Region "Members"
    Private _PermitRequiredGroup As String
    Private _ImportedGroup As String
    Private _LocalGroup As String
    Private _MyDate As DateTime
    Private _SectionAutoIDs As String = Nothing
    Private sMySQL As String = Nothing
    Private sLocationAutoID As String = Nothing


#End Region
#Region "Enumerations"


    Enum REFERENCE_TYPE
        CHALLAN_INVOICE = 0
        CHALLAN = 1
        INVOICE = 2

    End Enum
#End Region
    Private sMyPath As String = AppDomain.CurrentDomain.BaseDirectory.ToString() & "Environment\LocalandImportedGroup.SETTINGS"
#Region "New"


    Public Sub New(ByVal PermitRequiredGroup As String, ByVal SectionAutoIDs As String, ByVal MyDate As DateTime)
        _PermitRequiredGroup = PermitRequiredGroup
        _MyDate = MyDate
        _SectionAutoIDs = SectionAutoIDs
        sMySQL = "SELECT LocationAutoID FROM tblSection WHERE SectionAutoID IN('" & _SectionAutoIDs & "') AND IsDeleted=0"
        Dim MyReader As Common.DbDataReader = DB.LoadDataReader(sMySQL)
        If MyReader.Read Then
            sLocationAutoID = MyReader("LocationAutoID")
        End If
        MyReader.Close()
        LoadLocalAndImportedGroups()
    End Sub
    Public Sub New()

    End Sub

#End Region
#Region "functions"
#Region "LoadLocalAndImportedGroups"


    Private Sub LoadLocalAndImportedGroups()
        Try
            If File.Exists(sMyPath) = False Then
                Return

            End If
            Dim sr As StreamReader
            sr = New StreamReader(sMyPath)
            'Read the file until the end and store it in sContents string 
            Dim sContents As String = (sr.ReadToEnd()).Trim.ToString
            Dim ScontentArr As [String]() = sContents.Split(New [Char]() {ControlChars.Cr})
            _LocalGroup = ScontentArr(0)
            _ImportedGroup = ScontentArr(1)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region
    Private Function ReplaceVar(ByVal sString As String) As String
        Try
            sString = sString.Replace("varMonth", _MyDate.Month)
            sString = sString.Replace("varYear", _MyDate.Year)
            sString = sString.Replace("varSectionAutoID", _SectionAutoIDs)
            sString = sString.Replace("varItemSubGroupID", _PermitRequiredGroup)
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return sString

    End Function
    Public Function GenerateFormFLR1A() As DataTable
        Dim FullTable As New DataTable
        Try

            FullTable.Columns.Add("ItemAutoID")
            FullTable.Columns.Add("Serial No.")
            FullTable.Columns.Add("Brand")
            FullTable.Columns.Add("TPNO")
            sMySQL = "SELECT ItemName,ItemMAutoID FROM tblItemM WHERE IsDeleted=0 AND IsDead=0 AND ItemSubGroupID IN (" & _PermitRequiredGroup & ") ORDER BY ItemName"
            Dim ItemsDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            sMySQL = LoadQuery.GetQuery(159)
            sMySQL = sMySQL.Replace("varItemSubGroupID", _PermitRequiredGroup)
            Dim SubItemDataTable As DataTable = DB.ExecuteQuery(sMySQL)

            Dim intLoop As Integer = 1
            For Each ItemRow As DataRow In ItemsDataTable.Rows

                Dim MyRow = FullTable.NewRow
                With MyRow
                    .Item("ItemAutoID") = ItemRow("ItemMAutoID")
                    .Item("Brand") = ItemRow("ItemName")
                    .Item("Serial No.") = intLoop
                End With
                intLoop += 1
                FullTable.Rows.Add(MyRow)

            Next
            For Each MyRow As DataRow In SubItemDataTable.Rows
                FullTable.Columns.Add("Opening " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next
            For Each MyRow As DataRow In SubItemDataTable.Rows
                FullTable.Columns.Add("Receipts " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next
            For Each MyRow As DataRow In SubItemDataTable.Rows
                FullTable.Columns.Add("Sales " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next
            For Each MyRow As DataRow In SubItemDataTable.Rows
                FullTable.Columns.Add("Closing " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next

            Dim OpeningBalanceTable As DataTable = GetItemsClosingBalance(_MyDate, _PermitRequiredGroup, sLocationAutoID)
            Dim InwardQuantityTable As DataTable = GetItemsInwardQuantity(_MyDate, _MyDate, _PermitRequiredGroup, sLocationAutoID)
            Dim ClosingBalanceTable As DataTable = GetItemsClosingBalance(_MyDate.AddDays(1), _PermitRequiredGroup, sLocationAutoID)
            sMySQL = LoadQuery.GetQuery(160)
            sMySQL = sMySQL.Replace("varFromDate", Format(_MyDate, "dd MMM yyyy") & " 00:00")
            sMySQL = sMySQL.Replace("varToDate", Format(_MyDate, "dd MMM yyyy") & " 23:59:59")
            sMySQL = sMySQL.Replace("varSectionAutoID", _SectionAutoIDs)
            sMySQL = sMySQL.Replace("varItemSubGroupID", _PermitRequiredGroup)
            Dim SalesTable As DataTable = DB.ExecuteQuery(sMySQL)
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.Contains("Opening") = True Then
                    Dim SubItemName As String
                    SubItemName = MyColumn.ColumnName.Substring(8)
                    Dim MySelectedRows = OpeningBalanceTable.Select("SubItem='" & SubItemName & "'")
                    For Each MyItemRow In MySelectedRows
                        Dim MyRows() As DataRow = FullTable.Select("ItemAutoID='" & MyItemRow("ItemMAutoID") & "'")
                        If MyRows.Length > 0 Then
                            MyRows(0).Item(MyColumn.ColumnName) = Val(MyRows(0).Item(MyColumn.ColumnName).ToString) + MyItemRow("ClosingBalance")
                        End If
                    Next


                End If
                If MyColumn.ColumnName.Contains("Receipts") = True Then
                    Dim SubItemName As String
                    SubItemName = MyColumn.ColumnName.Substring(9)
                    Dim MySelectedRows = InwardQuantityTable.Select("SubItem='" & SubItemName & "'")
                    For Each MyItemRow In MySelectedRows
                        Dim MyRows() As DataRow = FullTable.Select("ItemAutoID='" & MyItemRow("ItemMAutoID") & "'")
                        If MyRows.Length > 0 Then
                            MyRows(0).Item(MyColumn.ColumnName) = Val(MyRows(0).Item(MyColumn.ColumnName).ToString) + MyItemRow("InwardQuantity")
                        End If
                    Next


                End If

                If MyColumn.ColumnName.Contains("Sales") = True Then
                    'incerement the sales
                    Dim SubItemName As String
                    SubItemName = MyColumn.ColumnName.Substring(6)
                    Dim MySelectedRows = SalesTable.Select("SubItem='" & SubItemName & "'")
                    For Each MyItemRow In MySelectedRows
                        Dim MyRows() As DataRow = FullTable.Select("ItemAutoID='" & MyItemRow("ItemAutoID") & "'")
                        If MyRows.Length > 0 Then
                            MyRows(0).Item(MyColumn.ColumnName) = Val(MyRows(0).Item(MyColumn.ColumnName).ToString) + MyItemRow("ItemQuantity")
                        End If
                    Next


                End If
                If MyColumn.ColumnName.Contains("Closing") = True Then
                    Dim SubItemName As String
                    SubItemName = MyColumn.ColumnName.Substring(8)
                    Dim MySelectedRows = ClosingBalanceTable.Select("SubItem='" & SubItemName & "'")
                    For Each MyItemRow In MySelectedRows
                        Dim MyRows() As DataRow = FullTable.Select("ItemAutoID='" & MyItemRow("ItemMAutoID") & "'")
                        If MyRows.Length > 0 Then
                            MyRows(0).Item(MyColumn.ColumnName) = Val(MyRows(0).Item(MyColumn.ColumnName).ToString) + MyItemRow("ClosingBalance")
                        End If
                    Next


                End If

            Next
            FullTable.Columns.Remove("ItemAutoID")
            If FullTable.Rows.Count > 1 Then

                Dim MyRow = FullTable.NewRow
                MyRow("Brand") = "Total"
                For Each MyColumn As DataColumn In FullTable.Columns
                    If (MyColumn.ColumnName.ToString <> "Serial No.") And (MyColumn.ColumnName.ToString <> "Brand") And (MyColumn.ColumnName.ToString <> "TPNO") Then
                        MyRow(MyColumn.ColumnName) = Val(FullTable.Compute("SUM([" & MyColumn.ColumnName & "])", "").ToString)
                    End If
                Next

                FullTable.Rows.Add(MyRow)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return FullTable
    End Function
    Public Function GenerateFormFLR3() As DataTable
        Dim FullTable As New DataTable
        Try
            FullTable.Columns.Add("Date")
            FullTable.Columns.Add("PermitNo.")
            sMySQL = LoadQuery.GetQuery(161)
            sMySQL = sMySQL.Replace("varItemSubGroupID", _PermitRequiredGroup)
            sMySQL = sMySQL.Replace("varItemGroupID", _ImportedGroup)
            Dim SubItemDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            sMySQL = LoadQuery.GetQuery(161)
            sMySQL = sMySQL.Replace("varItemSubGroupID", _PermitRequiredGroup)
            sMySQL = sMySQL.Replace("varItemGroupID", _LocalGroup)
            Dim LocalSubItemDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            'Getting Local Sub Items and Imported Sub Items
            For Each MyRow As DataRow In SubItemDataTable.Rows
                FullTable.Columns.Add("Received Imported " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next

            For Each MyRow As DataRow In LocalSubItemDataTable.Rows
                FullTable.Columns.Add("Received Local " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next


            For Each MyRow As DataRow In SubItemDataTable.Rows
                FullTable.Columns.Add("Sold Imported " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next
            For Each MyRow As DataRow In LocalSubItemDataTable.Rows
                FullTable.Columns.Add("Sold Local " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next

            For Each MyRow As DataRow In SubItemDataTable.Rows
                FullTable.Columns.Add("Closing Imported " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next
            For Each MyRow As DataRow In LocalSubItemDataTable.Rows
                FullTable.Columns.Add("Closing Local " & MyRow("SubItem"), Type.GetType("System.Double"))
            Next

            Dim SelectedRows As DataRow() = Nothing
            Dim SubItemName As String
            Dim TotalRow As DataRow
            Dim OpeningBalanceTable As DataTable = GetItemsClosingBalance(New DateTime(_MyDate.Year, _MyDate.Month, 1), _PermitRequiredGroup, sLocationAutoID, _ImportedGroup)
            Dim LocalOpeningBalanceTable As DataTable = GetItemsClosingBalance(New DateTime(_MyDate.Year, _MyDate.Month, 1), _PermitRequiredGroup, sLocationAutoID, _LocalGroup)
            SubItemName = Nothing
            TotalRow = FullTable.NewRow
            TotalRow("Date") = "0"
            TotalRow("PermitNo.") = "Balance of the Last Month"
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.Contains("Received Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString.Substring(18)
                    TotalRow.Item(MyColumn.ColumnName) = Val(OpeningBalanceTable.Compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString)
                End If
                If MyColumn.ColumnName.Contains("Received Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString.Substring(15)
                    TotalRow.Item(MyColumn.ColumnName) = Val(LocalOpeningBalanceTable.Compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString)
                End If
            Next
            FullTable.Rows.Add(TotalRow)
            sMySQL = LoadQuery.GetQuery(163)
            sMySQL = ReplaceVar(sMySQL)
            Dim SalesSQL As String = sMySQL
            sMySQL = sMySQL.Replace("varItemGroupID", _LocalGroup)
            Dim LocalSalesTable As DataTable = DB.ExecuteQuery(sMySQL)
            SalesSQL = SalesSQL.Replace("varItemGroupID", _ImportedGroup)
            Dim SalesTable As DataTable = DB.ExecuteQuery(SalesSQL)

            'Sales Ends'
            Dim MyCurrentDate As DateTime = DB.GetDateTime(0)
            Dim MyDaysinMonth As Integer = 0
            If _MyDate.Month = MyCurrentDate.Month Then
                MyDaysinMonth = MyCurrentDate.Day
            Else
                MyDaysinMonth = Date.DaysInMonth(_MyDate.Year, _MyDate.Month)
            End If
            For i As Integer = 1 To MyDaysinMonth
                Dim DisplayDate As DateTime = New DateTime(_MyDate.Year, _MyDate.Month, i)

                Dim InwardQuantityTable As DataTable = GetItemsInwardQuantity(DisplayDate, DisplayDate, _PermitRequiredGroup, sLocationAutoID, _ImportedGroup)
                Dim LocalInwardQuantityTable As DataTable = GetItemsInwardQuantity(DisplayDate, DisplayDate, _PermitRequiredGroup, sLocationAutoID, _LocalGroup)

                Dim ClosingBalanceTable As DataTable = GetItemsClosingBalance(DisplayDate.AddDays(1), _PermitRequiredGroup, sLocationAutoID, _ImportedGroup)
                Dim LocalClosingBalanceTable As DataTable = GetItemsClosingBalance(DisplayDate.AddDays(1), _PermitRequiredGroup, sLocationAutoID, _LocalGroup)
                TotalRow = FullTable.NewRow
                TotalRow("Date") = i
                For Each MyColumn As DataColumn In FullTable.Columns
                    If MyColumn.ColumnName.ToString.Contains("Received Imported") = True Then
                        SubItemName = MyColumn.ColumnName.ToString.Substring(18)
                        TotalRow.Item(MyColumn.ColumnName) = Val(InwardQuantityTable.compute("SUM(InwardQuantity)", "SubItem='" & SubItemName & "'").ToString)
                    End If
                    If MyColumn.ColumnName.ToString.Contains("Received Local") = True Then
                        SubItemName = MyColumn.ColumnName.ToString.Substring(15)
                        TotalRow.Item(MyColumn.ColumnName) = Val(LocalInwardQuantityTable.compute("SUM(InwardQuantity)", "SubItem='" & SubItemName & "'").ToString)
                    End If
                    If MyColumn.ColumnName.ToString.Contains("Sold Imported") = True Then
                        SubItemName = MyColumn.ColumnName.ToString.Substring(14)
                        SelectedRows = SalesTable.Select("SubItem='" & SubItemName & "' AND CheckInDateTime='" & Format(DisplayDate, "dd MMM yyyy") & "'")
                        If SelectedRows.Length > 0 Then
                            TotalRow.Item(MyColumn.ColumnName) = Val(TotalRow.Item(MyColumn.ColumnName).ToString) + SelectedRows(0)("ItemQuantity")
                        End If
                    End If
                    If MyColumn.ColumnName.ToString.Contains("Sold Local") = True Then
                        SubItemName = MyColumn.ColumnName.ToString.Substring(11)
                        SelectedRows = LocalSalesTable.Select("SubItem='" & SubItemName & "' AND CheckInDateTime='" & Format(DisplayDate, "dd MMM yyyy") & "'")
                        If SelectedRows.Length > 0 Then
                            TotalRow.Item(MyColumn.ColumnName) = Val(TotalRow.Item(MyColumn.ColumnName).ToString) + SelectedRows(0)("ItemQuantity")
                        End If
                    End If
                    If MyColumn.ColumnName.ToString.Contains("Closing Imported") = True Then

                        SubItemName = MyColumn.ColumnName.ToString.Substring(17)
                        TotalRow.Item(MyColumn.ColumnName) = Val(ClosingBalanceTable.compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString)

                    End If
                    If MyColumn.ColumnName.ToString.Contains("Closing Local") = True Then

                        SubItemName = MyColumn.ColumnName.ToString.Substring(14)
                        TotalRow.Item(MyColumn.ColumnName) = Val(LocalClosingBalanceTable.compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString)

                    End If

                Next
                FullTable.Rows.Add(TotalRow)
            Next
            'GetTotalRow
            TotalRow = FullTable.NewRow
            TotalRow("Date") = "Total"
            For Each MyColumn As DataColumn In FullTable.Columns
                If (MyColumn.ColumnName.ToString <> "Date") And (MyColumn.ColumnName.ToString <> "PermitNo.") Then
                    TotalRow.Item(MyColumn.ColumnName) = Val(FullTable.Compute("SUM([" & MyColumn.ColumnName & "])", "").ToString)
                End If
            Next
            FullTable.Rows.Add(TotalRow)

            TotalRow = FullTable.NewRow
            TotalRow("Date") = "Opening Balance"
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Sold Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString.Substring(14)
                    TotalRow.Item(MyColumn.ColumnName) = Val(OpeningBalanceTable.compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString)
                End If
                If MyColumn.ColumnName.ToString.Contains("Sold Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString.Substring(11)
                    TotalRow.Item(MyColumn.ColumnName) = Val(LocalOpeningBalanceTable.compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString)
                End If
            Next
            FullTable.Rows.Add(TotalRow)

            TotalRow = FullTable.NewRow
            TotalRow("Date") = "Receive"
            SelectedRows = FullTable.Select("Date='Total'")
            If SelectedRows.Length > 0 Then
                For Each MyColumn As DataColumn In FullTable.Columns
                    If MyColumn.ColumnName.ToString.Contains("Sold Imported") = True Then
                        SubItemName = MyColumn.ColumnName.ToString.Substring(14)
                        TotalRow.Item(MyColumn.ColumnName) = Val(SelectedRows(0)("Received Imported " & SubItemName).ToString)
                    End If
                    If MyColumn.ColumnName.ToString.Contains("Sold Local") = True Then
                        SubItemName = MyColumn.ColumnName.ToString.Substring(11)
                        TotalRow.Item(MyColumn.ColumnName) = Val(SelectedRows(0)("Received Local " & SubItemName).ToString)
                    End If
                Next
                FullTable.Rows.Add(TotalRow)
            End If
            TotalRow = FullTable.NewRow
            TotalRow("Date") = "Grand Total"
            Dim OpeningBalanceRow() As DataRow = FullTable.Select("Date='Opening Balance'")
            Dim ReceivedRow() As DataRow = FullTable.Select("Date='Receive'")
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Sold Imported") = True Then
                    TotalRow.Item(MyColumn.ColumnName) = Val(OpeningBalanceRow(0).Item(MyColumn.ColumnName).ToString) + Val(ReceivedRow(0).Item(MyColumn.ColumnName).ToString)
                End If
                If MyColumn.ColumnName.ToString.Contains("Sold Local") = True Then
                    TotalRow.Item(MyColumn.ColumnName) = Val(OpeningBalanceRow(0).Item(MyColumn.ColumnName).ToString) + Val(ReceivedRow(0).Item(MyColumn.ColumnName).ToString)
                End If
            Next
            FullTable.Rows.Add(TotalRow)

            'Less Sold[Sales]
            TotalRow = FullTable.NewRow
            TotalRow("Date") = "Less Sold(Sales)"
            SelectedRows = FullTable.Select("Date='Total'")
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Sold Imported") = True Then
                    TotalRow.Item(MyColumn.ColumnName) = Val(SelectedRows(0).Item(MyColumn.ColumnName).ToString)
                End If
                If MyColumn.ColumnName.ToString.Contains("Sold Local") = True Then
                    TotalRow.Item(MyColumn.ColumnName) = Val(SelectedRows(0).Item(MyColumn.ColumnName).ToString)
                End If
            Next
            FullTable.Rows.Add(TotalRow)

            'Less Breakages
            sMySQL = LoadQuery.GetQuery(164)
            sMySQL = sMySQL.Replace("varSourceAutoID", sLocationAutoID)
            sMySQL = sMySQL.Replace("varTransactionTypeID", 52 & "," & 502)
            sMySQL = ReplaceVar(sMySQL)
            Dim BreakageSQL As String = sMySQL

            BreakageSQL = BreakageSQL.Replace("varItemGroupID", _ImportedGroup)
            Dim BreakageTable As DataTable = DB.ExecuteQuery(BreakageSQL)
            sMySQL = sMySQL.Replace("varItemGroupID", _LocalGroup)
            Dim LocalBreakageTable As DataTable = DB.ExecuteQuery(sMySQL)

            TotalRow = FullTable.NewRow
            TotalRow("Date") = "Less Breakages"

            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Sold Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString.Substring(14)
                    SelectedRows = BreakageTable.Select("SubItem='" & SubItemName & "'")
                    If SelectedRows.Length > 0 Then
                        TotalRow.Item(MyColumn.ColumnName) = Val(SelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If
                If MyColumn.ColumnName.ToString.Contains("Sold Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString.Substring(11)
                    SelectedRows = LocalBreakageTable.Select("SubItem='" & SubItemName & "'")
                    If SelectedRows.Length > 0 Then
                        TotalRow.Item(MyColumn.ColumnName) = Val(SelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If
            Next
            FullTable.Rows.Add(TotalRow)
            TotalRow = FullTable.NewRow
            TotalRow("Date") = "Closing Balance"
            SelectedRows = FullTable.Select("Date='" & MyDaysinMonth & "'")
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Sold Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString.Substring(14)
                    TotalRow.Item(MyColumn.ColumnName) = Val(SelectedRows(0)("Closing Imported " & SubItemName).ToString)
                End If
                If MyColumn.ColumnName.ToString.Contains("Sold Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString.Substring(11)
                    TotalRow.Item(MyColumn.ColumnName) = Val(SelectedRows(0)("Closing Local " & SubItemName).ToString)
                End If
            Next
            FullTable.Rows.Add(TotalRow)
            FullTable.Columns.Add("Signature of the Licensee or his Authorised Agent")
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return FullTable
    End Function
    Public Function GenerateFormFLR4() As DataTable
        Dim FullTable As New DataTable
        Try
            FullTable.Columns.Add("Description")
            sMySQL = LoadQuery.GetQuery(161)
            sMySQL = sMySQL.Replace("varItemSubGroupID", _PermitRequiredGroup)
            sMySQL = sMySQL.Replace("varItemGroupID", _ImportedGroup)
            Dim SubItemDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            sMySQL = LoadQuery.GetQuery(161)
            sMySQL = sMySQL.Replace("varItemSubGroupID", _PermitRequiredGroup)
            sMySQL = sMySQL.Replace("varItemGroupID", _LocalGroup)
            Dim LocalSubItemDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            'Getting Local Sub Items and Imported Sub Items

            For Each SubItemRow As DataRow In SubItemDataTable.Rows
                FullTable.Columns.Add("Imported " & SubItemRow("SubItem"), Type.GetType("System.Double"))
            Next

            For Each SubItemRow As DataRow In LocalSubItemDataTable.Rows
                FullTable.Columns.Add("Local " & SubItemRow("SubItem"), Type.GetType("System.Double"))
            Next

            Dim SubItemName As String = Nothing
            Dim FromDate As New DateTime(_MyDate.Year, _MyDate.Month, 1)
            Dim ToDate As New DateTime(_MyDate.Year, _MyDate.Month, Date.DaysInMonth(_MyDate.Year, _MyDate.Month))
            Dim LocalOpeningBalanceTable As DataTable = GetItemsClosingBalance(FromDate, _PermitRequiredGroup, sLocationAutoID, _LocalGroup)
            Dim ImportedOpeningBalanceTable As DataTable = GetItemsClosingBalance(FromDate, _PermitRequiredGroup, sLocationAutoID, _ImportedGroup)
            Dim Myrow = FullTable.NewRow
            Myrow("Description") = "Opening Balance at the beginning of the month"
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString().Contains("Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(9)
                    Myrow.Item(MyColumn.ColumnName) = Val(ImportedOpeningBalanceTable.Compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString())
                End If
                If MyColumn.ColumnName.ToString().Contains("Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(6)
                    Myrow.Item(MyColumn.ColumnName) = Val(LocalOpeningBalanceTable.Compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString())
                End If
            Next
            FullTable.Rows.Add(Myrow)
            Dim LocalInwardQuantityTable As DataTable = GetItemsInwardQuantity(FromDate, ToDate, _PermitRequiredGroup, sLocationAutoID, _LocalGroup)
            Dim ImportedInwardQuantityTable As DataTable = GetItemsInwardQuantity(FromDate, ToDate, _PermitRequiredGroup, sLocationAutoID, _ImportedGroup)

            Myrow = FullTable.NewRow
            Myrow("Description") = "Received during the month"
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString().Contains("Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(9)
                    Myrow.Item(MyColumn.ColumnName) = Val(ImportedInwardQuantityTable.Compute("SUM(InwardQuantity)", "SubItem='" & SubItemName & "'").ToString())
                End If

                If MyColumn.ColumnName.ToString().Contains("Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(6)
                    Myrow.Item(MyColumn.ColumnName) = Val(LocalInwardQuantityTable.Compute("SUM(InwardQuantity)", "SubItem='" & SubItemName & "'").ToString())
                End If
            Next

            FullTable.Rows.Add(Myrow)
            Dim MySelectedRows As DataRow() = FullTable.Select()
            Dim OpeningBalanceRow As DataRow = MySelectedRows(0)
            Dim ReceivedRow As DataRow = MySelectedRows(1)
            Myrow = FullTable.NewRow
            Myrow("Description") = "Total"
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString <> "Description" Then
                    Myrow.Item(MyColumn.ColumnName) = Val(OpeningBalanceRow.Item(MyColumn.ColumnName).ToString) + Val(ReceivedRow.Item(MyColumn.ColumnName).ToString)
                End If
            Next


            FullTable.Rows.Add(Myrow)
            If _MyDate.Month < 4 Then
                FromDate = New DateTime(_MyDate.Year - 1, 4, 1)
            Else
                FromDate = New DateTime(_MyDate.Year, 4, 1)
            End If
            LocalInwardQuantityTable = GetItemsInwardQuantity(FromDate, ToDate, _PermitRequiredGroup, sLocationAutoID, _LocalGroup)
            ImportedInwardQuantityTable = GetItemsInwardQuantity(FromDate, ToDate, _PermitRequiredGroup, sLocationAutoID, _ImportedGroup)

            Myrow = FullTable.NewRow
            Myrow("Description") = "Received from 1st April to the end of the current month"
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString().Contains("Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(9)
                    Myrow.Item(MyColumn.ColumnName) = Val(ImportedInwardQuantityTable.Compute("SUM(InwardQuantity)", "SubItem='" & SubItemName & "'").ToString())
                End If

                If MyColumn.ColumnName.ToString().Contains("Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(6)
                    Myrow.Item(MyColumn.ColumnName) = Val(LocalInwardQuantityTable.Compute("SUM(InwardQuantity)", "SubItem='" & SubItemName & "'").ToString())
                End If
            Next
            FullTable.Rows.Add(Myrow)
            Dim SalesSql As String = Nothing


            Dim LocalSalesTable As DataTable = Nothing
            Dim ImportedSalesTable As DataTable = Nothing
            FromDate = New DateTime(_MyDate.Year, _MyDate.Month, 1)

            sMySQL = LoadQuery.GetQuery(165)
            sMySQL = ReplaceVar(sMySQL)
            Dim SalesTo As String = sMySQL

            SalesTo = SalesTo.Replace("varFromDate", Format(FromDate, "dd MMM yyyy") & " 00:00")
            SalesTo = SalesTo.Replace("varToDate", Format(ToDate, "dd MMM yyyy") & " 23:59:59")
            Dim SalesUpto As String = SalesTo
            SalesUpto = SalesUpto.Replace("varItemGroupID", _LocalGroup)
            LocalSalesTable = DB.ExecuteQuery(SalesUpto)

            SalesTo = SalesTo.Replace("varItemGroupID", _ImportedGroup)
            ImportedSalesTable = DB.ExecuteQuery(SalesTo)
            Myrow = FullTable.NewRow
            Myrow("Description") = "Slod to Permit Holders + non-permit holder during the current month"


            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(9)
                    MySelectedRows = ImportedSalesTable.Select("SubItem='" & SubItemName & "'")
                    If MySelectedRows.Length > 0 Then
                        Myrow.Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If

                If MyColumn.ColumnName.ToString.Contains("Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(6)
                    MySelectedRows = LocalSalesTable.Select("SubItem='" & SubItemName & "'")
                    If MySelectedRows.Length > 0 Then
                        Myrow.Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If
            Next

            FullTable.Rows.Add(Myrow)

            Dim PreviousMonth As DateTime = _MyDate.AddMonths(-1)
            FromDate = New DateTime(PreviousMonth.Year, PreviousMonth.Month, 1)
            ToDate = New DateTime(PreviousMonth.Year, PreviousMonth.Month, Date.DaysInMonth(PreviousMonth.Year, PreviousMonth.Month))

            SalesTo = sMySQL


            SalesTo = SalesTo.Replace("varFromDate", Format(FromDate, "dd MMM yyyy") & " 00:00")
            SalesTo = SalesTo.Replace("varToDate", Format(ToDate, "dd MMM yyyy") & " 23:59:59")
            SalesUpto = SalesTo
            SalesUpto = SalesUpto.Replace("varItemGroupID", _LocalGroup)
            LocalSalesTable = DB.ExecuteQuery(SalesUpto)

            SalesTo = SalesTo.Replace("varItemGroupID", _ImportedGroup)
            ImportedSalesTable = DB.ExecuteQuery(SalesTo)
            Myrow = FullTable.NewRow
            Myrow("Description") = "Slod to Permit Holders + non-permit holder during the corresponding month"


            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(9)
                    MySelectedRows = ImportedSalesTable.Select("SubItem='" & SubItemName & "'")
                    If MySelectedRows.Length > 0 Then
                        Myrow.Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If

                If MyColumn.ColumnName.ToString.Contains("Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(6)
                    MySelectedRows = LocalSalesTable.Select("SubItem='" & SubItemName & "'")
                    If MySelectedRows.Length > 0 Then
                        Myrow.Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If
            Next

            FullTable.Rows.Add(Myrow)



            If _MyDate.Month < 4 Then
                FromDate = New DateTime(_MyDate.Year - 1, 4, 1)
            Else
                FromDate = New DateTime(_MyDate.Year, 4, 1)
            End If
            ToDate = New DateTime(_MyDate.Year, _MyDate.Month, Date.DaysInMonth(_MyDate.Year, _MyDate.Month))

            SalesTo = sMySQL


            SalesTo = SalesTo.Replace("varFromDate", Format(FromDate, "dd MMM yyyy") & " 00:00")
            SalesTo = SalesTo.Replace("varToDate", Format(ToDate, "dd MMM yyyy") & " 23:59:59")
            SalesUpto = SalesTo
            SalesUpto = SalesUpto.Replace("varItemGroupID", _LocalGroup)
            LocalSalesTable = DB.ExecuteQuery(SalesUpto)

            SalesTo = SalesTo.Replace("varItemGroupID", _ImportedGroup)
            ImportedSalesTable = DB.ExecuteQuery(SalesTo)
            Myrow = FullTable.NewRow
            Myrow("Description") = "Sold to Permit Holders + non-permit holder during the 1st April to the end of current month"


            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(9)
                    MySelectedRows = ImportedSalesTable.Select("SubItem='" & SubItemName & "'")
                    If MySelectedRows.Length > 0 Then
                        Myrow.Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If

                If MyColumn.ColumnName.ToString.Contains("Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(6)
                    MySelectedRows = LocalSalesTable.Select("SubItem='" & SubItemName & "'")
                    If MySelectedRows.Length > 0 Then
                        Myrow.Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If
            Next

            FullTable.Rows.Add(Myrow)
            sMySQL = LoadQuery.GetQuery(164)
            sMySQL = sMySQL.Replace("varSourceAutoID", sLocationAutoID)
            sMySQL = sMySQL.Replace("varTransactionTypeID", 52 & "," & 502)
            sMySQL = ReplaceVar(sMySQL)
            Dim ImportedBreakageSql As String = sMySQL
            Dim LocalBreakageSql As String = sMySQL
            ImportedBreakageSql = ImportedBreakageSql.Replace("varItemGroupID", _ImportedGroup)
            Dim ImportedBreakageTable As DataTable = DB.ExecuteQuery(ImportedBreakageSql)
            LocalBreakageSql = LocalBreakageSql.Replace("varItemGroupID", _LocalGroup)
            Dim LocalBreakageTable As DataTable = DB.ExecuteQuery(LocalBreakageSql)

            Myrow = FullTable.NewRow
            Myrow("Description") = "Breakages and Ullages during the current month"



            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(9)
                    MySelectedRows = ImportedBreakageTable.Select("SubItem='" & SubItemName & "'")
                    If MySelectedRows.Length > 0 Then
                        Myrow.Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If
                If MyColumn.ColumnName.ToString.Contains("Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(6)
                    MySelectedRows = LocalBreakageTable.Select("SubItem='" & SubItemName & "'")
                    If MySelectedRows.Length > 0 Then
                        Myrow.Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item("ItemQuantity").ToString)
                    End If
                End If
            Next
            FullTable.Rows.Add(Myrow)
            'Closing Balance'
            ToDate = New DateTime(_MyDate.Year, _MyDate.Month, Date.DaysInMonth(_MyDate.Year, _MyDate.Month))
            Dim ClosingLocalBalanceTable As DataTable = GetItemsClosingBalance(ToDate.AddDays(1), _PermitRequiredGroup, sLocationAutoID, _LocalGroup)
            Dim ClosingBalanceTable As DataTable = GetItemsClosingBalance(ToDate.AddDays(1), _PermitRequiredGroup, sLocationAutoID, _ImportedGroup)

            Myrow = FullTable.NewRow
            Myrow("Description") = "Closing Balance at the end of the month"

            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Imported") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(9)

                    Myrow.Item(MyColumn.ColumnName) = Val(ClosingBalanceTable.Compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString())
                End If
                If MyColumn.ColumnName.ToString.Contains("Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString().Substring(6)

                    Myrow.Item(MyColumn.ColumnName) = Val(ClosingLocalBalanceTable.Compute("SUM(ClosingBalance)", "SubItem='" & SubItemName & "'").ToString())
                End If
            Next
            FullTable.Rows.Add(Myrow)

            FullTable.Columns.Add("Remark")
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return FullTable
    End Function
    Public Function GenerateFormFLR5() As DataTable
        Dim FullTable As New DataTable
        Try


            FullTable.Columns.Add("GroupAutoID")
            FullTable.Columns.Add("Serial No.")
            FullTable.Columns.Add("Date")
            FullTable.Columns.Add("Purchaser")
            FullTable.Columns.Add("MemoNo.")
            sMySQL = LoadQuery.GetQuery(155)
            sMySQL = ReplaceVar(sMySQL)
            Dim MainDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            If MainDataTable.Rows.Count = 0 Then Return FullTable
            sMySQL = LoadQuery.GetQuery(156)
            sMySQL = ReplaceVar(sMySQL)
            Dim PermitDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            sMySQL = LoadQuery.GetQuery(157)
            sMySQL = ReplaceVar(sMySQL)
            Dim PermitInfoTable As DataTable = DB.ExecuteQuery(sMySQL)

            Dim intLoop As Integer = 1
            Dim MyNewRow As DataRow = Nothing
            Dim PermitInfoRow As DataRow() = Nothing
            For Each MyPermitRow As DataRow In PermitDataTable.Rows

                MyNewRow = FullTable.NewRow
                With MyNewRow
                    .Item("GroupAutoID") = MyPermitRow("GroupAutoID")
                    .Item("Serial No.") = intLoop
                    .Item("MemoNo.") = MyPermitRow("InvoiceNumber")
                    .Item("Date") = MyPermitRow("CheckInDateTime")

                    PermitInfoRow = PermitInfoTable.Select("GroupAutoID='" & MyPermitRow("GroupAutoID").ToString & "'")
                    If PermitInfoRow.Length > 0 Then
                        .Item("Purchaser") = PermitInfoRow(0).Item("PermitHolderName")
                    End If
                End With

                FullTable.Rows.Add(MyNewRow)
                intLoop += 1
            Next

            sMySQL = LoadQuery.GetQuery(158)
            sMySQL = ReplaceVar(sMySQL)
            Dim ReceivedSql As String = sMySQL
            sMySQL = sMySQL.Replace("varItemGroupID", _ImportedGroup)
            Dim ImportedDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            ReceivedSql = ReceivedSql.Replace("varItemGroupID", _LocalGroup)
            Dim LocalDataTable As DataTable = DB.ExecuteQuery(ReceivedSql)

            For Each MyItemRow As DataRow In MainDataTable.Rows
                FullTable.Columns.Add("Imported " & MyItemRow("SubItem"), Type.GetType("System.Double"))

            Next

            For Each MyItemRow As DataRow In MainDataTable.Rows
                FullTable.Columns.Add("Local " & MyItemRow("SubItem"), Type.GetType("System.Double"))

            Next

            Dim SubItemName As String = Nothing
            For Each MyColumn As DataColumn In FullTable.Columns
                If MyColumn.ColumnName.ToString.Contains("Imported") = True Then

                    SubItemName = MyColumn.ColumnName.ToString.Substring(9)
                    PermitInfoRow = ImportedDataTable.Select("SubItem='" & SubItemName & "'")
                    For Each MyDataRow As DataRow In PermitInfoRow
                        Dim MySelectedRows As DataRow() = FullTable.Select("GroupAutoID='" & MyDataRow("GroupAutoID") & "'")
                        If MySelectedRows.Length > 0 Then
                            If SubItemName = MyDataRow("SubItem").ToString() Then
                                MySelectedRows(0).Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item(MyColumn.ColumnName).ToString) + MyDataRow("ItemQuantity")
                            End If
                        End If

                    Next
                End If

                If MyColumn.ColumnName.ToString.Contains("Local") = True Then
                    SubItemName = MyColumn.ColumnName.ToString.Substring(6)
                    PermitInfoRow = LocalDataTable.Select("SubItem='" & SubItemName & "'")
                    For Each MyDataRow As DataRow In PermitInfoRow
                        Dim MySelectedRows As DataRow() = FullTable.Select("GroupAutoID='" & MyDataRow("GroupAutoID") & "'")
                        If MySelectedRows.Length > 0 Then
                            If SubItemName = MyDataRow("SubItem").ToString() Then
                                MySelectedRows(0).Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item(MyColumn.ColumnName).ToString) + MyDataRow("ItemQuantity")
                            End If
                        End If

                    Next
                End If

            Next

            FullTable.Columns.Remove("GroupAutoID")
            If FullTable.Rows.Count > 1 Then

                Dim MyRow = FullTable.NewRow
                MyRow("Purchaser") = "Total"
                For Each MyColumn As DataColumn In FullTable.Columns
                    If (MyColumn.ColumnName.ToString <> "Serial No.") And (MyColumn.ColumnName.ToString <> "MemoNo.") And (MyColumn.ColumnName.ToString <> "Date") And (MyColumn.ColumnName.ToString <> "Purchaser") Then
                        MyRow(MyColumn.ColumnName) = Val(FullTable.Compute("SUM([" & MyColumn.ColumnName & "])", "").ToString)
                    End If
                Next

                FullTable.Rows.Add(MyRow)
            End If

            FullTable.Columns.Add("Agent")
            FullTable.Columns.Add("the Licensee or his Authorised")
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return FullTable
    End Function
    Public Function GeneratePermitSummaryReport() As String
        Dim sReport As String = Nothing
        Try
            sMySQL = LoadQuery.GetQuery(120)
            sMySQL = sMySQL.Replace("varItemSubGroupID", _PermitRequiredGroup)
            sMySQL = sMySQL.Replace("varFromDate", Format(_MyDate, "dd MMM yyyy") & " 00:00:00")
            sMySQL = sMySQL.Replace("varToDate", Format(_MyDate, "dd MMM yyyy") & " 23:59:59")
            If _SectionAutoIDs <> Nothing Then
                sMySQL = sMySQL.Replace("varSectionAutoID", _SectionAutoIDs)
            Else
                sMySQL = sMySQL.Replace("varSectionAutoID", " ")
            End If

            Dim ReportTitleTable As DataTable = DB.ExecuteQuery(sMySQL)
            If ReportTitleTable.Rows.Count = 0 Then Return sReport
            Dim PermitTable As DataTable = ReportTitleTable.Clone
            For Each MyReportTitleRow As DataRow In ReportTitleTable.Rows
                PermitTable.ImportRow(MyReportTitleRow)
            Next

            Dim ReportTable As New DataTable
            ReportTable.Columns.Add("PermitInformation")
            Dim MySelectedRows As DataRow() = Nothing
            Dim InvoiceNumber As String = Nothing
            For Each MyDataRow As DataRow In ReportTitleTable.Rows
                If InvoiceNumber = MyDataRow("InvoiceNumber").ToString Then
                    Continue For
                End If
                Dim MyNewRow = ReportTable.NewRow
                If IsDBNull(MyDataRow.Item("ExpiryDate")) = True Then
                    MyNewRow.Item("PermitInformation") = MyDataRow("PermitHolderName").ToString & "&nbsp" & MyDataRow.Item("PermitNumber").ToString & "&nbsp&nbsp"
                Else
                    MyNewRow.Item("PermitInformation") = MyDataRow("PermitHolderName").ToString & "&nbsp" & MyDataRow.Item("PermitNumber").ToString & "&nbsp&nbsp" & "&nbsp&nbsp" & MyDataRow.Item("ExpiryDate")
                End If
                ReportTable.Rows.Add(MyNewRow)
                MyNewRow = ReportTable.NewRow
                MySelectedRows = PermitTable.Select("InvoiceNumber='" & MyDataRow("InvoiceNumber").ToString & "'")
                MyNewRow.Item("PermitInformation") = MySelectedRows(0).Item("InvoiceNumber") & "&nbsp" & MySelectedRows(0).Item("InvoiceDate")
                ReportTable.Rows.Add(MyNewRow)
                For Each MyInvoiceRow As DataRow In MySelectedRows
                    MyNewRow = ReportTable.NewRow
                    MyNewRow.Item("PermitInformation") = "&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp" & MyInvoiceRow("ItemQuantity") & "&nbsp" & MyInvoiceRow("FullItemName")
                    ReportTable.Rows.Add(MyNewRow)
                Next
                InvoiceNumber = MyDataRow("InvoiceNumber").ToString
            Next


            sMySQL = LoadQuery.GetQuery(121)
            sMySQL = sMySQL.Replace("varItemSubGroupID", _PermitRequiredGroup)
            sMySQL = sMySQL.Replace("varFromDate", Format(_MyDate, "dd MMM yyyy") & " 00:00:00")
            sMySQL = sMySQL.Replace("varToDate", Format(_MyDate, "dd MMM yyyy") & " 23:59:59")
            If _SectionAutoIDs <> Nothing Then
                sMySQL = sMySQL.Replace("varSectionAutoID", _SectionAutoIDs)
            Else
                sMySQL = sMySQL.Replace("varSectionAutoID", " ")
            End If

            Dim FooterTable As DataTable = DB.ExecuteQuery(sMySQL)
            Dim MyDataSet As New DataSet
            MyDataSet.Tables.Add(ReportTable)
            MyDataSet.Tables.Add(FooterTable)
            MyReport.Generate(12, MyDataSet.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            MyReport.ReplaceString("varFromDate", Format(_MyDate, "dd MMM yyyy"))
            MyReport.ReplaceString("varToDate", Format(_MyDate, "dd MMM yyyy"))
            MyReport.ReplaceString("varTotalAmount", FormatText(Val(FooterTable.Compute("SUM(ItemAmount)", "").ToString), FormatType.DoubleNumber, 2))
            sReport = MyReport.GetReportString
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return sReport
    End Function
    Public Function GeneratePermitSaleSummaryReport(ByVal PriceListTitleID As Integer, ByVal SelectedGroup As Integer) As DataTable
        Dim FullTable As New DataTable
        Try
            FullTable.Columns.Add("GroupAutoID")
            FullTable.Columns.Add("Serial No.")
            FullTable.Columns.Add("Credit Memo Number")
            FullTable.Columns.Add("Date")

            Dim PriceListCondition As String = Nothing
            If PriceListTitleID <> 999 Then PriceListCondition = " AND PriceListTitleID=" & PriceListTitleID & ""

            Dim GroupCondition As String = Nothing
            Select Case SelectedGroup
                Case 0
                    GroupCondition = Nothing
                Case 1
                    GroupCondition = " AND ItemGroupID IN(" & _LocalGroup & ")"
                Case 2
                    GroupCondition = " AND ItemGroupID IN(" & _ImportedGroup & ")"
            End Select
            sMySQL = LoadQuery.GetQuery(134)
            sMySQL = sMySQL.Replace("varPriceListCondition", PriceListCondition)
            sMySQL = sMySQL.Replace("varGroupCondition", GroupCondition)
            sMySQL = ReplaceVar(sMySQL)
            Dim MainDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            If MainDataTable.Rows.Count = 0 Then Return FullTable

            For Each MyItemRow As DataRow In MainDataTable.Rows
                FullTable.Columns.Add(MyItemRow("FullItemName"), Type.GetType("System.Double"))
            Next
            FullTable.Columns.Add("Total Brands", Type.GetType("System.Double"))
            FullTable.Columns.Add("Basic Amount", Type.GetType("System.Double"))
            FullTable.Columns.Add("Discount", Type.GetType("System.Double"))
            FullTable.Columns.Add("VAT", Type.GetType("System.Double"))
            FullTable.Columns.Add("Service Tax", Type.GetType("System.Double"))
            FullTable.Columns.Add("Service Charge", Type.GetType("System.Double"))
            FullTable.Columns.Add("Total", Type.GetType("System.Double"))

            sMySQL = LoadQuery.GetQuery(135)
            sMySQL = sMySQL.Replace("varPriceListCondition", PriceListCondition)
            sMySQL = sMySQL.Replace("varGroupCondition", GroupCondition)
            sMySQL = ReplaceVar(sMySQL)
            Dim ValueTable As DataTable = DB.ExecuteQuery(sMySQL)


            sMySQL = LoadQuery.GetQuery(136)
            sMySQL = sMySQL.Replace("varPriceListCondition", PriceListCondition)
            sMySQL = sMySQL.Replace("varGroupCondition", GroupCondition)
            sMySQL = ReplaceVar(sMySQL)
            Dim QuantityTable As DataTable = DB.ExecuteQuery(sMySQL)


            Dim intLoop As Integer = 1
            Dim MyNewRow As DataRow = Nothing
            For Each MyPermitRow As DataRow In QuantityTable.Rows

                MyNewRow = FullTable.NewRow
                With MyNewRow
                    .Item("GroupAutoID") = MyPermitRow("GroupAutoID")
                    .Item("Serial No.") = intLoop
                    .Item("Credit Memo Number") = MyPermitRow("InvoiceNumber")
                    .Item("Date") = MyPermitRow("CheckInDateTime")
                    .Item("Total Brands") = MyPermitRow("ItemQuantity")
                    .Item("Basic Amount") = MyPermitRow("ItemAmount")
                    .Item("Discount") = MyPermitRow("DiscountAmount")
                    .Item("VAT") = MyPermitRow("VATAmount")
                    .Item("Service Tax") = MyPermitRow("ServiceTaxAmount")
                    .Item("Service Charge") = MyPermitRow("ServiceChargeAmount")
                    .Item("Total") = MyPermitRow("ItemAmount") - MyPermitRow("DiscountAmount") + MyPermitRow("VATAmount") + MyPermitRow("ServiceTaxAmount") + MyPermitRow("ServiceChargeAmount")

                End With
                FullTable.Rows.Add(MyNewRow)
                intLoop += 1
            Next
            Dim MySeletcedRows() As DataRow = Nothing
            For Each MyColumn As DataColumn In FullTable.Columns
                If (MyColumn.ColumnName <> "GroupAutoID") And (MyColumn.ColumnName <> "Serial No.") And (MyColumn.ColumnName <> "Credit Memo Number") And (MyColumn.ColumnName <> "Date") Then
                    MySeletcedRows = ValueTable.Select("FullItemName='" & MyColumn.ColumnName.ToString.Replace("'", "''") & "'")
                    If MySeletcedRows.Length > 0 Then
                        For Each MyDataRow As DataRow In MySeletcedRows
                            Dim MySelectedRows As DataRow() = FullTable.Select("GroupAutoID='" & MyDataRow("GroupAutoID") & "'")
                            If MySelectedRows.Length > 0 Then
                                If MyColumn.ColumnName.ToString = MyDataRow("FullItemName") Then
                                    MySelectedRows(0).Item(MyColumn.ColumnName) = Val(MySelectedRows(0).Item(MyColumn.ColumnName).ToString) + MyDataRow("ItemQuantity")
                                End If
                            End If
                        Next
                    End If
                End If
            Next

            MyNewRow = FullTable.NewRow
            For Each MyColumn As DataColumn In FullTable.Columns
                If (MyColumn.ColumnName <> "GroupAutoID") And (MyColumn.ColumnName <> "Serial No.") And (MyColumn.ColumnName <> "Credit Memo Number") And (MyColumn.ColumnName <> "Date") Then
                    MyNewRow(MyColumn.ColumnName) = Val(FullTable.Compute("SUM([" & MyColumn.ColumnName & "])", "").ToString)
                End If
            Next

            FullTable.Rows.Add(MyNewRow)
            FullTable.Columns.Remove("GroupAutoID")
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return FullTable
    End Function


#Region "Breakages Report"
#Region "Closing Balance"

    Public Function GetItemsClosingBalance(ByVal TillDate As DateTime, Optional ByVal ItemSubGroupID As String = "-1", Optional ByVal LocationAutoID As String = Nothing, Optional ByVal ItemGroupID As String = Nothing, Optional ByVal SubItemID As Integer = -1) As DataTable
        Dim MyDataTable As New DataTable
        Try
            Dim ItemCondition As String = Nothing
            If ItemSubGroupID <> -1 Then
                ItemCondition = " AND ItemSubGroupID IN (" & ItemSubGroupID & ")"
            End If
            If ItemGroupID <> Nothing Then
                ItemCondition = " AND ItemGroupID IN(" & ItemGroupID & ")"
            End If

            'Opening Balance '
            sMySQL = LoadQuery.GetQuery(162)

            sMySQL = sMySQL.Replace("varItemCondition", ItemCondition)
            If LocationAutoID = Nothing Then
                sMySQL = sMySQL.Replace("varLocationCondition", "")
            Else
                sMySQL = sMySQL.Replace("varLocationCondition", " AND DepartmentAutoID='" & LocationAutoID & "'")
            End If
            MyDataTable = DB.ExecuteQuery(sMySQL)
            'Opening Ends'
            'Getting Purchase Quantites'
            sMySQL = LoadQuery.GetQuery(126)

            sMySQL = sMySQL.Replace("varToDate", Format(TillDate, "dd MMM yyyy"))
            sMySQL = sMySQL.Replace("varItemCondition", ItemCondition)
            If LocationAutoID = Nothing Then
                sMySQL = sMySQL.Replace("varLocationCondition", "")
            Else
                sMySQL = sMySQL.Replace("varLocationCondition", " AND StoreAutoID='" & LocationAutoID & "'")
            End If

            Dim PurchaseDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            'Purchase Ends'
            'Getting Stock Transfer Quantites'
            sMySQL = LoadQuery.GetQuery(127)

            sMySQL = sMySQL.Replace("varToDate", Format(TillDate, "dd MMM yyyy"))
            sMySQL = sMySQL.Replace("varItemCondition", ItemCondition)
            If LocationAutoID = Nothing Then
                sMySQL = sMySQL.Replace("varLocationCondition", "")
            Else
                sMySQL = sMySQL.Replace("varLocationCondition", " AND DestinationAutoID='" & LocationAutoID & "'")
            End If

            Dim StockTransferDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            'Stock Transfer Ends'
            'Stock Transfer Up'

            sMySQL = LoadQuery.GetQuery(128)

            sMySQL = sMySQL.Replace("varToDate", Format(TillDate, "dd MMM yyyy"))
            sMySQL = sMySQL.Replace("varItemCondition", ItemCondition)
            If LocationAutoID = Nothing Then
                sMySQL = sMySQL.Replace("varLocationCondition", "")
            Else
                sMySQL = sMySQL.Replace("varLocationCondition", " AND SourceAutoID='" & LocationAutoID & "'")
            End If

            Dim StockTransferUpDataTable As DataTable = DB.ExecuteQuery(sMySQL)
            'Stock Transfer Up Ends'
            'Wastage Deducting '
            sMySQL = LoadQuery.GetQuery(141)
            sMySQL = sMySQL.Replace("varToDate", Format(TillDate, "dd MMM yyyy"))
            sMySQL = sMySQL.Replace("varItemCondition", ItemCondition)
            If LocationAutoID = Nothing Then
                sMySQL = sMySQL.Replace("varLocationCondition", "")
            Else
                sMySQL = sMySQL.Replace("varLocationCondition", " AND LocationAutoID='" & LocationAutoID & "'")
            End If
            Dim WastageDataTable As DataTable = DB.ExecuteQuery(sMySQL)


            Dim SelectedRows As DataRow()

            For Each MyDataRow As DataRow In MyDataTable.Rows
                MyDataRow.Item("ClosingBalance") = MyDataRow("OpeningBalance")
                SelectedRows = PurchaseDataTable.Select("StoreAutoID='" & MyDataRow("DepartmentAutoID").ToString & "' AND ItemMAutoID='" & MyDataRow("ItemMAutoID").ToString & "' AND SubItemID=" & MyDataRow("SubItemID") & "")
                If SelectedRows.Length > 0 Then
                    MyDataRow.Item("ClosingBalance") = MyDataRow("ClosingBalance") + SelectedRows(0)("PurchaseQuantity")
                End If
                SelectedRows = StockTransferDataTable.Select("DestinationAutoID='" & MyDataRow("DepartmentAutoID").ToString & "' AND ItemMAutoID='" & MyDataRow("ItemMAutoID").ToString & "' AND SubItemID=" & MyDataRow("SubItemID") & "")
                If SelectedRows.Length > 0 Then
                    MyDataRow.Item("ClosingBalance") = MyDataRow("ClosingBalance") + SelectedRows(0)("TransactionQuantity")
                End If
                SelectedRows = StockTransferUpDataTable.Select("SourceAutoID='" & MyDataRow("DepartmentAutoID").ToString & "' AND ItemMAutoID='" & MyDataRow("ItemMAutoID").ToString & "' AND SubItemID=" & MyDataRow("SubItemID") & "")
                If SelectedRows.Length > 0 Then
                    MyDataRow.Item("ClosingBalance") = MyDataRow("ClosingBalance") - SelectedRows(0)("TransactionQuantity")
                End If
                SelectedRows = WastageDataTable.Select("LocationAutoID='" & MyDataRow("DepartmentAutoID").ToString & "' AND ItemMAutoID='" & MyDataRow("ItemMAutoID").ToString & "' AND SubItemID=" & MyDataRow("SubItemID") & "")
                If SelectedRows.Length > 0 Then
                    MyDataRow.Item("ClosingBalance") = MyDataRow("ClosingBalance") - SelectedRows(0)("TransactionQuantity")
                End If

            Next
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return MyDataTable
    End Function
#End Region
#Region "Inward Quantity"
    Public Function GetItemsInwardQuantity(ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal ItemSubGroupID As String, Optional ByVal LocationAutoID As String = Nothing, Optional ByVal ItemGroupID As String = Nothing, Optional ByVal SubItemID As Integer = -1) As DataTable
        Dim MyDataTable As New DataTable
        Try
            MyDataTable.Columns.Add("LocationAutoID")
            MyDataTable.Columns.Add("ItemMAutoID")
            MyDataTable.Columns.Add("SubItemID")
            MyDataTable.Columns.Add("InwardQuantity", Type.GetType("System.Double"))
            Dim ItemCondition As String = "AND ItemSubGroupID IN (" & ItemSubGroupID & ")"
            If ItemGroupID <> Nothing Then
                ItemCondition = " AND ItemGroupID IN(" & ItemGroupID & ")"
            End If
            Dim MyReader As Common.DbDataReader

            'Getting Purchase Quantites'
                sMySQL = "SELECT StoreAutoID,ItemMAutoID,SubItemID,IIF(ISNULL(SUM(ApplicableQuantity)),0,SUM(ApplicableQuantity)) AS PurchaseQuantity " & _
                         "FROM tblPurchaseM INNER JOIN tblPurchaseD ON tblPurchaseM.PurchaseMAutoID=tblPurchaseD.PurchaseMAutoID  " & _
                         "WHERE tblPurchaseM.IsDeleted=0 AND tblPurchaseD.IsDeleted=0 AND PurchaseDate BETWEEN '" & Format(FromDate, "dd MMM yyyy") & "' AND '" & Format(ToDate, "dd MMM yyyy") & " 23:59:59' AND ReferenceTypeID<>" & REFERENCE_TYPE.INVOICE & " varLocationCondition varItemCondition GROUP BY StoreAutoID,ItemMAutoID,SubItemID"
            sMySQL = sMySQL.Replace("varItemCondition", ItemCondition)
            If LocationAutoID = Nothing Then
                sMySQL = sMySQL.Replace("varLocationCondition", "")
            Else
                sMySQL = sMySQL.Replace("varLocationCondition", " AND StoreAutoID='" & LocationAutoID & "'")

            End If
            MyReader = DB.LoadDataReader(sMySQL)
            Dim MyNewRow As DataRow = Nothing
            While MyReader.Read
                MyNewRow = MyDataTable.NewRow
                MyNewRow.Item("LocationAutoID") = MyReader("StoreAutoID").ToString
                MyNewRow.Item("ItemMAutoID") = MyReader("ItemMAutoID").ToString
                MyNewRow.Item("SubItemID") = MyReader("SubItemID")

                MyNewRow.Item("InwardQuantity") = Val(MyNewRow.Item("InwardQuantity").ToString) + MyReader("PurchaseQuantity")
                MyDataTable.Rows.Add(MyNewRow)

            End While
            MyReader.Close()

            'Purchase Receipt Ends'

            'Stock Receipt Start'

            'StockTransaction Table Up'
            sMySQL = "SELECT DestinationAutoID,ItemMAutoID,SubItemID,IIF(ISNULL(SUM(TransactionQuantity)),0,SUM(TransactionQuantity)) AS TransactionQuantity FROM tblStockTransactionM INNER JOIN tblStockTransactionD ON tblStockTransactionM.StockTransactionMAutoID=tblStockTransactionD.StockTransactionMAutoID WHERE tblStockTransactionM.IsDeleted=0 AND tblStockTransactionD.IsDeleted=0 AND TransactionDateTime BETWEEN'" & Format(FromDate, "dd MMM yyyy") & "' AND '" & Format(ToDate, "dd MMM yyyy") & " 23:59:59' varLocationCondition varItemCondition GROUP BY DestinationAutoID,ItemMAutoID,SubItemID"

            sMySQL = sMySQL.Replace("varItemCondition", ItemCondition)
            If LocationAutoID = Nothing Then
                sMySQL = sMySQL.Replace("varLocationCondition", "")
            Else
                sMySQL = sMySQL.Replace("varLocationCondition", " AND DestinationAutoID='" & LocationAutoID & "'")
            End If

            MyReader = DB.LoadDataReader(sMySQL)

            While MyReader.Read
                Dim SelectedRows = MyDataTable.Select("LocationAutoID='" & MyReader("DestinationAutoID").ToString & "' AND ItemMAutoID='" & MyReader("ItemMAutoID").ToString & "' AND SubItemID=" & MyReader("SubItemID") & "")
                If SelectedRows.Length = 0 Then
                    MyNewRow = MyDataTable.NewRow
                    MyNewRow.Item("LocationAutoID") = MyReader("DestinationAutoID").ToString
                    MyNewRow.Item("ItemMAutoID") = MyReader("ItemMAutoID").ToString
                    MyNewRow.Item("SubItemID") = MyReader("SubItemID")

                    MyNewRow.Item("InwardQuantity") = Val(MyNewRow.Item("InwardQuantity").ToString) + MyReader("TransactionQuantity")
                    MyDataTable.Rows.Add(MyNewRow)
                Else
                    SelectedRows(0).Item("InwardQuantity") = SelectedRows(0)("InwardQuantity") + MyReader("TransactionQuantity")
                End If
            End While
            MyReader.Close()
            MyDataTable.Columns.Add("SubItem")
            sMySQL = "SELECT PromptTag,PromptValue FROM ST_Prompts WHERE IsDeleted=0 AND PromptSeparator=2005"
            Dim SubItemTable As DataTable = DB.ExecuteQuery(sMySQL)
            Dim MySelectedRows() As DataRow = Nothing
            For Each MySubItemRow As DataRow In SubItemTable.Rows
                MySelectedRows = MyDataTable.Select("SubItemID=" & MySubItemRow("PromptValue") & "")
                For Each MyDataRow As DataRow In MySelectedRows
                    MyDataRow.Item("SubItem") = MySubItemRow.Item("PromptTag")
                Next
            Next


            'Stock Receipt End'
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return MyDataTable

    End Function
#End Region
    Public Function GetClosingBalance(ByVal ItemMAutoID As String, ByVal SubItemID As Integer, ByVal LocationAutoID As String, ByVal TillDate As DateTime) As Double
        Dim MyClosingBalance As Double = 0
        Dim SubItemCondition As String
        Try
            SubItemCondition = " (DepartmentAutoID='" & LocationAutoID & "' AND ItemMAutoID='" & ItemMAutoID & "' AND SubItemID=" & SubItemID & " AND IsDeleted=0)"
            'outer opening balance'
            Dim MyReader As Common.DbDataReader
            Dim OpeningBalance As Double = 0
            Try
                MyReader = DB.LoadDataReader("SELECT OpeningBalance FROM tblStockLevel WHERE " & SubItemCondition)
                If MyReader.Read Then
                    OpeningBalance = Val(MyReader("OpeningBalance").ToString)
                End If
                MyReader.Close()
            Catch
            End Try
            'opening balance Ends'
            'Purchase Quantites'
            Dim PurchaseQuantity As Double = 0
            Try
                sMySQL = " SELECT IIF(ISNULL(SUM(ApplicableQuantity)),0,SUM(ApplicableQuantity)) AS PurchaseQuantity " & _
                         "FROM tblPurchaseD INNER JOIN tblPurchaseM ON tblPurchaseD.PurchaseMAutoID=tblPurchaseM.PurchaseMAutoID WHERE tblPurchaseM.IsDeleted=0 AND tblPurchaseD.IsDeleted=0 AND StoreAutoID='" & LocationAutoID & "' AND ItemMAutoID='" & ItemMAutoID & "' AND SubItemID=" & SubItemID & " AND PurchaseDate<'" & Format(TillDate, "dd MMM yyyy") & "' AND ReferenceTypeID<>" & REFERENCE_TYPE.INVOICE & ""
                MyReader = DB.LoadDataReader(sMySQL)
                If MyReader.Read Then
                    PurchaseQuantity = MyReader("PurchaseQuantity")
                End If
                MyReader.Close()
            Catch
            End Try
            'Purchase Ends'
            'Stock Transfer according to date'
            Dim StockTransferReceivedQuantity As Double = 0
            Try
                MyReader = DB.LoadDataReader("SELECT IIF(ISNULL(SUM(TransactionQuantity)),0,SUM(TransactionQuantity)) AS TransactionQuantity FROM tblStockTransactionD INNER JOIN tblStockTransactionM ON tblStockTransactionD.StockTransactionMAutoID=tblStockTransactionM.StockTransactionMAutoID WHERE tblStockTransactionM.IsDeleted=0 AND tblStockTransactionD.IsDeleted=0 AND DestinationAutoID='" & LocationAutoID & "' AND ItemMAutoID='" & ItemMAutoID & "' AND SubItemID=" & SubItemID & " AND TransactionDateTime<'" & Format(TillDate, "dd MMM yyyy") & "'")
                If MyReader.Read Then
                    StockTransferReceivedQuantity = MyReader("TransactionQuantity")
                End If
                MyReader.Close()
            Catch
            End Try
            'Stock Transfer According to Date Ends'
            'Stock Transfer according to date'
            Dim StockTransferSoldQuantity As Double = 0
            Try
                MyReader = DB.LoadDataReader("SELECT IIF(ISNULL(SUM(TransactionQuantity)),0,SUM(TransactionQuantity)) AS TransactionQuantity FROM tblStockTransactionD INNER JOIN tblStockTransactionM ON tblStockTransactionD.StockTransactionMAutoID=tblStockTransactionM.StockTransactionMAutoID WHERE tblStockTransactionM.IsDeleted=0 AND tblStockTransactionD.IsDeleted=0 AND SourceAutoID='" & LocationAutoID & "' AND ItemMAutoID='" & ItemMAutoID & "' AND SubItemID=" & SubItemID & " AND TransactionDateTime<'" & Format(TillDate, "dd MMM yyyy") & "'")
                If MyReader.Read Then
                    StockTransferSoldQuantity = MyReader("TransactionQuantity")
                End If
                MyReader.Close()
            Catch
            End Try
            'Stock Transfer According to Date Ends'
            Dim WastageQuantity As Double = 0
            Try
                MyReader = DB.LoadDataReader("SELECT IIF(ISNULL(SUM(ItemQuantity)),0,SUM(ItemQuantity)) AS TransactionQuantity FROM tblInvoice30 INNER JOIN tblSection ON tblInvoice30.SectionAutoID=tblSection.SectionAutoID WHERE tblInvoice30.IsDeleted=0 AND tblSection.IsDeleted=0 AND LocationAutoID='" & LocationAutoID & "' AND ItemAutoID='" & ItemMAutoID & "' AND SubItemID=" & SubItemID & " AND CheckInDateTime<'" & Format(TillDate, "dd MMM yyyy") & "'")
                If MyReader.Read Then
                    WastageQuantity = MyReader("TransactionQuantity")
                End If
                MyReader.Close()
            Catch
            End Try
            'Wastage According to Date Ends'
            MyClosingBalance = OpeningBalance + PurchaseQuantity + StockTransferReceivedQuantity - StockTransferSoldQuantity - WastageQuantity
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return MyClosingBalance
    End Function
    Public Sub UpdateClosingBalance(ByVal LocationAutoID As String, ByVal ItemMAutoID As String, ByVal SubItemID As Integer, Optional ByVal AuditDate As DateTime = Nothing)
        Try
            Dim MyClosingBalance As Double
            Dim _AuditDate As DateTime = "01 Jan 1800"
            If AuditDate = Nothing Then
                _AuditDate = _MyDate
            Else
                _AuditDate = AuditDate
            End If
            MyClosingBalance = GetClosingBalance(ItemMAutoID, SubItemID, LocationAutoID, _AuditDate.AddDays(1))
            sMySQL = "UPDATE [tblStockLevel] SET ClosingBalance=" & MyClosingBalance & " WHERE ItemMAutoID='" & ItemMAutoID & "' AND SubItemID=" & SubItemID & " AND DepartmentAutoID='" & LocationAutoID & "' AND IsDeleted=0"
            DB.ExecuteQuery(sMySQL)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region
#End Region

End Class
