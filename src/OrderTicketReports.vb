' Offers four order-ticket reports for the date range held in the analysis parameters and writes
' the chosen one to a CSV file. The constructor lays out four radio buttons and two action labels
' through ReportLayout, with a caption such as "01 Mar - 07 Mar". ExportToCSV runs from the export
' label or the key handler. It builds a fresh Analysis20 from the stored parameters, runs the
' query for the checked button and hands the table to the CSV export. The Return label and the
' close keys end the form.
Imports LiveLineD20

''' <summary>
''' Order-ticket reports of the dashboard's dates and sections (F9), exported to CSV: the order
''' tickets of billed invoices, their item summary, and the cancelled and deleted order tickets.
''' </summary>
Public Class OrderTicketReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kept for the form's lifetime. The dates feed the caption and the CSV date line, and the
    ''' whole object is handed to each new Analysis20.
    ''' </summary>
    Private _AnalysisParameters As Analysis20.AnalysisParameters
    Friend WithEvents rbOrderTicket As New RadioButton With {.Text = "&Order Tickets", .Checked = True}
    Friend WithEvents rbOrderTicketSummary As New RadioButton With {.Text = "Order Ticket &Summary"}
    Friend WithEvents rbCancelledOrderTicket As New RadioButton With {.Text = "&Cancelled Order Tickets"}
    Friend WithEvents rbDeletedOrderTicket As New RadioButton With {.Text = "&Deleted Order Tickets"}
    Friend WithEvents lblExportToCSV As New Label With {.Text = "Export To Excel"}
    Friend WithEvents lblReturn As New Label With {.Text = "Return"}

    Public Sub New(ByVal MyParameters As Analysis20.AnalysisParameters)
        _AnalysisParameters = MyParameters
        ReportLayout.Build(Me, "Order Ticket Reports", Format(CDate(MyParameters.FromDate), "dd MMM") & " - " & Format(CDate(MyParameters.ToDate), "dd MMM"), _
        New Control() {rbOrderTicket, rbOrderTicketSummary, rbCancelledOrderTicket, rbDeletedOrderTicket}, New Label() {lblExportToCSV, lblReturn})
    End Sub

    ''' <summary>
    ''' Escape closes the form and Enter runs the export, the same as clicking the two labels.
    ''' </summary>
    Private Sub KeyOperation(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape, (e.Modifiers = Keys.Control) And Keys.Q
                Me.Close()
            Case (e.Modifiers = Keys.Control) And Keys.E, Keys.Enter
                ExportToCSV(Nothing, Nothing)
        End Select
    End Sub

    Private Sub ExportToCSV(ByVal sender As Object, ByVal e As EventArgs) Handles lblExportToCSV.Click
        Dim Result As New DataTable
        Dim FileName As String = Nothing
        Dim DayDetail As String = "Between " & Format(CDate(_AnalysisParameters.FromDate), "dd MMM yyyy") & " to " & Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy") & vbCrLf
        ' Every kind of billed invoice: standard, non-chargeable, complementary and package.
        Dim InvoiceTypeIDs As String = CInt(AppEnums.InvoiceTypeID.STANDARD) & "," & CInt(AppEnums.InvoiceTypeID.NON_CHARGEABLE) & "," & CInt(AppEnums.InvoiceTypeID.COMPLEMENTRY) & "," & CInt(AppEnums.InvoiceTypeID.PACKAGE)
        Try
            Dim AnalysisTool As New Analysis20(_AnalysisParameters)
            ' Only the first branch whose button is checked runs. If none is checked, Result stays
            ' the empty table and the no-results path below is taken.
            Select Case True
                Case rbOrderTicket.Checked
                    ' The ampersand access-key marker is stripped, so "&Order Tickets" gives the
                    ' file "Order Tickets.CSV" and the report title "Order Tickets".
                    FileName = rbOrderTicket.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateOrderTicket(InvoiceTypeIDs)
                Case rbOrderTicketSummary.Checked
                    FileName = rbOrderTicketSummary.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateOrderTicketItemSummary(InvoiceTypeIDs)
                Case rbCancelledOrderTicket.Checked
                    FileName = rbCancelledOrderTicket.Text.Replace("&", "")
                    ' Cancelled tickets are requested with no invoice-type list, unlike the two
                    ' billed reports above.
                    Result = AnalysisTool.GenerateOrderTicket(Nothing)
                Case rbDeletedOrderTicket.Checked
                    FileName = rbDeletedOrderTicket.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateDeletedOrderTicket()
            End Select
            ' An empty result shows a message and returns without writing any file.
            If Result.Rows.Count = 0 Then
                ReportLayout.ShowNoResults()
                Exit Sub
            End If
            ' The header carries the organization title and report name, then the "Between ... to
            ' ..." line.
            DLLObjects.DB.ExportCSV(Result, FileName & ".CSV", _MyOrganizationTitle & vbCrLf & FileName, DayDetail, True, True, True)
        Catch ex As Exception
            ' Any failure in the query or the export is reported here, and the form stays open.
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles lblReturn.Click
        Me.Close()
    End Sub
End Class
