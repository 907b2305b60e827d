' Builds a month-to-date menu-engineering export. The constructor fixes the range from the first
' of the current month to today's server date and lays out the form. ExportToCSV, reached by the
' label click, Ctrl+E or Enter, queries per-item sales, ranks each item against the averages and
' writes the CSV. Escape, Ctrl+Q and Return close the form.
Imports LiveLineD20

''' <summary>
''' Menu engineering (Ctrl+M on the dashboard): the items with what they sold this month and the
''' menu-engineering class (AppEnums.MEID) that their popularity and contribution give, exported to CSV.
''' </summary>
Public Class MenuEngineering
    Inherits System.Windows.Forms.Form

    Friend WithEvents rbMenuEngineering As New RadioButton With {.Text = "&Menu Engineering", .Checked = True}
    Friend WithEvents lblExportToCSV As New Label With {.Text = "Export To Excel"}
    Friend WithEvents lblReturn As New Label With {.Text = "Return"}
    ''' <summary>
    ''' Range bounds fixed when the form is built; the query stretches _ToDate to its last second so
    ''' today counts in full.
    ''' </summary>
    Private _FromDate As Date
    Private _ToDate As Date

    Public Sub New()
        _ToDate = DLLObjects.DB.GetDateTime.Date
        ' Steps back Day - 1 days to the first of the month, so on day 17 it adds -16 days.
        _FromDate = _ToDate.AddDays(_ToDate.Day * -1 + 1)
        ReportLayout.Build(Me, "Menu Engineering", Format(_FromDate, "dd MMM") & " - " & Format(_ToDate, "dd MMM"), _
        New Control() {rbMenuEngineering}, New Label() {lblExportToCSV, lblReturn})
    End Sub

    Private Sub KeyOperation(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            ' The comparison gives True (-1) or False (0), so the And leaves Keys.Q only while
            ' Ctrl is held. Without Ctrl the case value is 0 and a plain Q does not match. Ctrl+E
            ' below works the same way.
            Case Keys.Escape, (e.Modifiers = Keys.Control) And Keys.Q
                Me.Close()
            Case (e.Modifiers = Keys.Control) And Keys.E, Keys.Enter
                ExportToCSV(Nothing, Nothing)
        End Select
    End Sub

    Private Sub ExportToCSV(ByVal sender As Object, ByVal e As EventArgs) Handles lblExportToCSV.Click
        Try
            ' Sold quantities, amounts and contributions (amount less the price row's FoodCost per unit) of billed,
            ' chargeable invoices (not non-chargeable or void).
            Dim Result As DataTable = DLLObjects.DB.Query("SELECT tblItemM.ItemName AS `Item Name`, " & _
            "IFNULL(SUM(tblInvoice30.ItemQuantity),0) AS `Item Quantity`, IFNULL(SUM(tblInvoice30.ItemAmount),0) AS `Item Amount`, " & _
            "IFNULL(SUM(tblInvoice30.ItemAmount-tblInvoice30.ItemQuantity*tblItemD.FoodCost),0) AS Contribution " & _
            "FROM tblItemM LEFT JOIN tblInvoice30 ON tblInvoice30.ItemAutoID=tblItemM.ItemMAutoID AND tblInvoice30.IsDeleted=0 " & _
            "AND tblInvoice30.InvoiceStatusID=@p0 AND tblInvoice30.InvoiceTypeID NOT IN (@p1,@p2) AND tblInvoice30.CheckInDateTime BETWEEN @p3 AND @p4 " & _
            "LEFT JOIN tblItemD ON tblItemD.ItemDAutoID=tblInvoice30.ItemDAutoID " & _
            "WHERE tblItemM.IsDeleted=0 GROUP BY tblItemM.ItemMAutoID, tblItemM.ItemName ORDER BY tblItemM.ItemName", _
            CInt(AppEnums.InvoiceStatusID.BILLED), CInt(AppEnums.InvoiceTypeID.NON_CHARGEABLE), CInt(AppEnums.InvoiceTypeID.VOID), _FromDate, _ToDate.AddDays(1).AddSeconds(-1))
            ' The LEFT JOIN keeps every non-deleted item, sold or not, so this branch is reached
            ' only when there are no items.
            If Result.Rows.Count = 0 Then
                ReportLayout.ShowNoResults()
                Exit Sub
            End If
            ' Popular: sold at least the average quantity of the items listed; profitable: at least their average contribution.
            Dim AverageQuantity As Double = Result.Compute("AVG([Item Quantity])", "")
            Dim AverageContribution As Double = Result.Compute("AVG(Contribution)", "")
            Result.Columns.Add("Class")
            For Each Row As DataRow In Result.Rows
                Dim Popular As Boolean = Row("Item Quantity") >= AverageQuantity
                Dim Profitable As Boolean = Row("Contribution") >= AverageContribution
                ' An item that sold nothing is UN whatever the averages. Otherwise popular and
                ' profitable gives Q1, popular only Q3, profitable only Q2 and neither Q4, stored
                ' as the enum member's name.
                Row("Class") = If(Row("Item Quantity") = 0, AppEnums.MEID.UN, If(Popular, If(Profitable, AppEnums.MEID.Q1, AppEnums.MEID.Q3), If(Profitable, AppEnums.MEID.Q2, AppEnums.MEID.Q4))).ToString
            Next
            ' Contribution serves only the ranking, so the file carries name, quantity, amount and
            ' class.
            Result.Columns.Remove("Contribution")
            ' The heading carries the organisation title and report name, and the line under it
            ' carries the date range.
            DLLObjects.DB.ExportCSV(Result, "Menu Engineering.CSV", _MyOrganizationTitle & vbCrLf & "Menu Engineering", _
            "Between " & Format(_FromDate, "dd MMM yyyy") & " to " & Format(_ToDate, "dd MMM yyyy") & vbCrLf, True, True, True)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles lblReturn.Click
        Me.Close()
    End Sub
End Class
