' Offers five sale reports as radio choices over the date range and filters held in the given
' analysis parameters, and writes the chosen one to a CSV file. The constructor lays the form out
' through ReportLayout.Build. The Export To Excel caption or Enter runs ExportToCSV, which asks
' Analysis20 for a table. It exports that table under an organisation and date-range header, or
' shows the no-results message when the table is empty.
Imports LiveLineD20

''' <summary>
''' Sale reports of the dashboard's dates and sections (F6), exported to CSV: category-wise,
''' date-wise, item-wise and invoice-group-wise sales, and the guests of each section.
''' </summary>
Public Class SaleReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kept from construction so each export builds a fresh Analysis20 from the same parameters.
    ''' </summary>
    Private _AnalysisParameters As Analysis20.AnalysisParameters
    ''' <summary>
    ''' All five choices share one panel, so checking one unchecks the others; category-wise starts
    ''' checked.
    ''' </summary>
    Friend WithEvents rbCategoryWiseSale As New RadioButton With {.Text = "&Category Wise Sale", .Checked = True}
    Friend WithEvents rbDateWiseSale As New RadioButton With {.Text = "&Date Wise Sale"}
    Friend WithEvents rbItemWiseSale As New RadioButton With {.Text = "&Item Wise Sale"}
    Friend WithEvents rbInvoiceGroupWiseSale As New RadioButton With {.Text = "In&voice Group Wise Sale"}
    Friend WithEvents rbSectionWiseGuest As New RadioButton With {.Text = "&Section Wise Guests"}
    Friend WithEvents lblExportToCSV As New Label With {.Text = "Export To Excel"}
    Friend WithEvents lblReturn As New Label With {.Text = "Return"}

    Public Sub New(ByVal MyParameters As Analysis20.AnalysisParameters)
        _AnalysisParameters = MyParameters
        ' FromDate and ToDate must convert with CDate; this runs outside any Try, so a value that
        ' does not convert makes the construction throw.
        ReportLayout.Build(Me, "Sale Reports", Format(CDate(MyParameters.FromDate), "dd MMM") & " - " & Format(CDate(MyParameters.ToDate), "dd MMM"), _
        New Control() {rbCategoryWiseSale, rbDateWiseSale, rbItemWiseSale, rbInvoiceGroupWiseSale, rbSectionWiseGuest}, New Label() {lblExportToCSV, lblReturn})
    End Sub

    ''' <summary>
    ''' Escape closes the form and Enter exports; KeyPreview, set by Build, routes these keys here
    ''' even while a choice has the focus.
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
        ' Starting from an empty table means that a pass taking no branch below ends in the
        ' no-results message.
        Dim Result As New DataTable
        Dim FileName As String = Nothing
        Dim DayDetail As String = "Between " & Format(CDate(_AnalysisParameters.FromDate), "dd MMM yyyy") & " to " & Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy") & vbCrLf
        Try
            Dim AnalysisTool As New Analysis20(_AnalysisParameters)
            ' The same value is passed for every numeric filter argument of the generators below.
            Dim All As Integer = Analysis20._PromptUnAvailableValue
            ' Select Case True takes the first checked choice. Its caption, minus the mnemonic
            ' ampersand, names the file, e.g. "&Item Wise Sale" becomes "Item Wise Sale.CSV".
            Select Case True
                Case rbCategoryWiseSale.Checked
                    FileName = rbCategoryWiseSale.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateCategoryWiseSales(All, All, All, Nothing, All, Nothing, Nothing, False)
                Case rbDateWiseSale.Checked
                    FileName = rbDateWiseSale.Text.Replace("&", "")
                    ' Date-wise sale is the category-wise generator called with its last argument
                    ' set to True.
                    Result = AnalysisTool.GenerateCategoryWiseSales(All, All, All, Nothing, All, Nothing, Nothing, True)
                Case rbItemWiseSale.Checked
                    FileName = rbItemWiseSale.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateItemWiseSales(All, All, All, Nothing, All, Nothing)
                Case rbInvoiceGroupWiseSale.Checked
                    FileName = rbInvoiceGroupWiseSale.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateInvoiceGroupPieChart()
                Case rbSectionWiseGuest.Checked
                    FileName = rbSectionWiseGuest.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateSectionWiseGuest("Section Wise")
            End Select
            If Result.Rows.Count = 0 Then
                ReportLayout.ShowNoResults()
                Exit Sub
            End If
            ' The header is the organisation title with the report name on the next line, followed
            ' by the date-range line built above.
            DLLObjects.DB.ExportCSV(Result, FileName & ".CSV", _MyOrganizationTitle & vbCrLf & FileName, DayDetail, True, True, True)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles lblReturn.Click
        Me.Close()
    End Sub
End Class
