' Stand-in for the outside LiveLineD20 framework: printing and reports. Print40 (printer map lookup in
' ST_PrinterSettings; "printing" writes the document to a file under the program's Printed folder),
' clsPrinterSettings (print groups), BrowserPrint10 (HTML to a file in the same folder) and Report10
' (report templates from ST_Reports filled with data and placeholders). Written from the callers in src/.

Namespace LiveLineD20

    Public Class clsPrinterSettings
        ''' <summary>Print groups (PrintGroupID in ST_PrinterSettings). Names that print the same kind of
        ''' document share a value: 1 bills/invoices, 3 reports, 4 cashier token, 2021 kitchen order tickets
        ''' (2021 is also the ST_Prompts separator of the KOT counters).</summary>
        Public Enum PRINT_GROUP
            PRNGROUP_INVOICE = 1
            INVOICES = 1
            Invoice = 1
            BILL_PRINT = 1
            ORDER_POINT = 1
            REPORT_PRINTER = 3
            PRNGROUP_CASHIERS_TOKEN = 4
            KITCHEN_PRINTER = 2021
            PRNGROUP_ORDER_TICKET = 2021
        End Enum

        Public Enum REPORT_ID
            CASHIER_REPORTS = 16
        End Enum

        ''' <summary>The distinct print groups with a caption (for the PrinterSetting dialog).</summary>
        Friend Shared Function Groups() As DataTable
            Dim dt As New DataTable
            dt.Columns.Add("PrintGroupID", GetType(Integer))
            dt.Columns.Add("PrintGroupTitle", GetType(String))
            dt.Rows.Add(1, "Invoice / Bill")
            dt.Rows.Add(3, "Report")
            dt.Rows.Add(4, "Cashier Token")
            dt.Rows.Add(2021, "Kitchen Order Ticket")
            Return dt
        End Function
    End Class

    Public Class Print40

        Public Class PrinterDetails
            ''' <summary>The installed printer mapped to this machine, group and report; "" when none is mapped.</summary>
            Public Property PrinterName As String = ""
            Public Property MachineID As String
            Public Property PrintGroupID As Integer
            Public Property ReportID As Integer
        End Class

        ''' <summary>Folder the printed documents are written to.</summary>
        Public Shared ReadOnly Property OutputFolder As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Printed")
            End Get
        End Property

        ''' <summary>The file the last Print call wrote.</summary>
        Public Property LastPrintedFile As String

        ''' <summary>The printer mapped for the report (for order tickets: the counter) within the group, else the group's own (ReportID -1).</summary>
        Public Function GetPrinter(ByVal machineID As String, ByVal printGroup As Integer, Optional ByVal reportID As Object = 0, Optional ByVal flag As Object = False) As PrinterDetails
            Dim report As Integer = CInt(Val(If(reportID, 0)))
            Dim name As Object = DLLObjects.DB.Scalar("SELECT PrinterName FROM ST_PrinterSettings WHERE MachineID=@p0 AND PrintGroupID=@p1 AND ReportID IN (@p2,-1) ORDER BY ReportID DESC LIMIT 1", If(machineID, ""), printGroup, report)
            Return New PrinterDetails With {.PrinterName = If(name Is Nothing, "", name.ToString()), .MachineID = machineID, .PrintGroupID = printGroup, .ReportID = report}
        End Function

        ''' <summary>Writes the document to Printed\yyyyMMdd-HHmmss-fff_G&lt;group&gt;_&lt;printer&gt;.html (.txt when it is not HTML).
        ''' Copies and preview are recorded in the file name only when more than one copy is asked for.</summary>
        Public Sub Print(ByVal text As String, ByVal printer As PrinterDetails, Optional ByVal copies As Integer = 1, Optional ByVal preview As Boolean = False)
            Dim p As String = If(printer Is Nothing OrElse printer.PrinterName = "", "NoPrinter", printer.PrinterName)
            Dim g As Integer = If(printer Is Nothing, 0, printer.PrintGroupID)
            Dim isHtml As Boolean = text IsNot Nothing AndAlso text.TrimStart().StartsWith("<")
            LastPrintedFile = WriteDocument(text, "G" & g & "_" & p & If(copies > 1, "_x" & copies, ""), If(isHtml, ".html", ".txt"))
        End Sub

        Friend Shared Function WriteDocument(ByVal text As String, ByVal tag As String, ByVal extension As String) As String
            Directory.CreateDirectory(OutputFolder)
            For Each c As Char In Path.GetInvalidFileNameChars()
                tag = tag.Replace(c, "_"c)
            Next
            Dim baseName As String = Path.Combine(OutputFolder, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff", CultureInfo.InvariantCulture) & "_" & tag)
            Dim file As String = baseName & extension
            Dim k As Integer = 1
            While IO.File.Exists(file)
                k += 1 : file = baseName & "_" & k & extension
            End While
            IO.File.WriteAllText(file, If(text, ""))
            Return file
        End Function
    End Class

    Public Class BrowserPrint10
        Public Property LastPrintedFile As String

        ''' <summary>Writes the HTML to Printed\yyyyMMdd-HHmmss-fff_Browser.html; preview is ignored.</summary>
        Public Sub Print(ByVal html As String, Optional ByVal preview As Boolean = False)
            LastPrintedFile = Print40.WriteDocument(html, "Browser", ".html")
        End Sub
    End Class

    ''' <summary>Report templates (ST_Reports.ReportText). Generate loads the template, fills varOrganizationID and
    ''' varLocationID, and expands each block &lt;!--ROWS n--&gt; … &lt;!--/ROWS n--&gt; once per row of tables(n), with
    ''' {Column} or {Column:format} (.NET format, invariant culture) replaced by the row's values. ReplaceString then
    ''' fills the caller's placeholders (case-insensitive, a token followed by a letter, digit or _ is not matched) and GetReportString returns the text.</summary>
    Public Class Report10

        Private _Text As String = ""

        Public Sub Generate(ByVal reportID As Integer, Optional ByVal tables As DataTableCollection = Nothing, Optional ByVal organizationID As Object = Nothing, Optional ByVal locationID As Object = Nothing)
            Dim o As Object = DLLObjects.DB.Scalar("SELECT ReportText FROM ST_Reports WHERE ReportID=@p0", reportID)
            If o Is Nothing Then Throw New InvalidOperationException("Report " & reportID & " is not in ST_Reports.")
            _Text = Fill(o.ToString(), tables)
            ReplaceString("varOrganizationID", organizationID)
            ReplaceString("varLocationID", locationID)
        End Sub

        Public Shared Function Fill(ByVal template As String, ByVal tables As DataTableCollection) As String
            Return Regex.Replace(template, "<!--ROWS\s+(\d+)-->(.*?)<!--/ROWS\s+\1-->",
                Function(m)
                    Dim n As Integer = CInt(m.Groups(1).Value)
                    If tables Is Nothing OrElse n >= tables.Count Then Return ""
                    Dim sb As New System.Text.StringBuilder
                    For Each row As DataRow In tables(n).Rows
                        sb.Append(Regex.Replace(m.Groups(2).Value, "\{(\w+)(?::([^}]*))?\}",
                            Function(c)
                                If Not row.Table.Columns.Contains(c.Groups(1).Value) Then Return c.Value
                                Dim v As Object = row(c.Groups(1).Value)
                                If IsDBNull(v) Then Return ""
                                If c.Groups(2).Success AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(c.Groups(2).Value, CultureInfo.InvariantCulture)
                                Return Convert.ToString(v, CultureInfo.InvariantCulture)
                            End Function))
                    Next
                    Return sb.ToString()
                End Function, RegexOptions.Singleline)
        End Function

        Public Sub ReplaceString(ByVal token As String, ByVal value As Object)
            If String.IsNullOrEmpty(token) Then Exit Sub
            Dim v As String = If(value Is Nothing OrElse IsDBNull(value), "", Convert.ToString(value, CultureInfo.CurrentCulture))
            _Text = Regex.Replace(_Text, Regex.Escape(token) & "(?![A-Za-z0-9_])", v.Replace("$", "$$"), RegexOptions.IgnoreCase)
        End Sub

        Public ReadOnly Property GetReportString As String
            Get
                Return _Text
            End Get
        End Property

    End Class

End Namespace
