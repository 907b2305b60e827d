' Draws one printed page with a centred bold title, a centred subtitle and then the data lines in
' a smaller font, followed by a blank line and a dot after a bottom gap. PrintData and PreviewData
' both copy the DOCData fields into private fields, build a new PrintDocument for the named
' printer, and record the printable width. Both then hook Print_PrintPage, which reads that shared
' state when the page is rendered. Margins and fonts come from the field defaults or from the
' six-argument constructor.
Imports System.Drawing.Printing
Imports System.Drawing

#Region "PrintDOC"

Public Class PrintDOC10

    ''' <summary>
    ''' Data holds the body lines separated by "|", so a trailing "|" adds an empty last line: the
    ''' default text below prints four items and then one blank line.
    ''' </summary>
    Public Structure DOCData
        Public Title As String
        Public SubTitle As String
        Public Data As String
    End Structure

    ''' <summary>
    ''' Field initializers run in declaration order, so this instance exists before the next line
    ''' reads its default printer name; it is replaced on every print or preview call.
    ''' </summary>
    Private _PD As New PrintDocument
    Private _PrinterName As String = _PD.PrinterSettings.DefaultPageSettings.PrinterSettings.PrinterName
    Private _TopMargin As Single = 5 'Default 5
    Private _LeftMargin As Single = 5 'Default 5
    Private _BottomMargin As Single = 100
    ''' <summary>
    ''' Set from the printable area, in hundredths of an inch, on each print or preview;
    ''' Print_PrintPage substitutes a width from the page bounds when this is zero or less.
    ''' </summary>
    Private _PageWidth As Single 'Printable Width of the Paper
    Private _TitleFont As Font = New Font("Arial", 24, FontStyle.Bold)
    Private _SubTitleFont As Font = New Font("Arial", 20, FontStyle.Regular)
    Private _DataFont As Font = New Font("Arial", 14, FontStyle.Regular)

    Private _TitleString As String = "Title String"
    Private _SubTitleString As String = "Some Test as Sub Title String"
    Private _DataString As String = "1 - Item1|2 - Item2|3 - Item3|4 - Item4 (Patla Kadak)|"

    Public Sub New()
        'Use this wrapper where there are no margin and fonts set. Default margins and fonts will then be used.
    End Sub

    ''' <summary>
    ''' Replaces every margin and all three fonts at once; there is no way to override only some of
    ''' them.
    ''' </summary>
    Public Sub New(ByVal TopMargin As Single, ByVal LeftMargin As Single, ByVal BottomMargin As Single, ByVal TitleFont As Font, ByVal SubTitleFont As Font, ByVal DataFont As Font)
        _TopMargin = TopMargin
        _LeftMargin = LeftMargin
        _BottomMargin = BottomMargin
        _TitleFont = TitleFont
        _SubTitleFont = SubTitleFont
        _DataFont = DataFont
    End Sub


    ''' <summary>
    ''' The name "$DO_NOT_PRINT$" turns the call into a no-op; any other name is assigned to the
    ''' printer settings, and PrintCopies goes to Copies.
    ''' </summary>
    Public Sub PrintData(ByVal PrinterName As String, ByVal PrintData As DOCData, Optional ByVal PrintCopies As Integer = 1)

        If PrinterName = "$DO_NOT_PRINT$" Then
            'DO NOTHING
        Else

            'Declare the Printer 
            _PrinterName = PrinterName
            _TitleString = PrintData.Title
            _SubTitleString = PrintData.SubTitle
            _DataString = PrintData.Data

            ' A fresh document per call means Print_PrintPage is subscribed exactly once; adding
            ' the handler again to a reused document would run it twice per page.
            _PD = New PrintDocument
            _PD.PrinterSettings.PrinterName = _PrinterName

            ' Read after the printer name is set, so the width comes from the chosen printer's
            ' default page settings.
            _PageWidth = _PD.PrinterSettings.DefaultPageSettings.PrintableArea.Width()

            _PD.PrinterSettings.Copies = PrintCopies

            AddHandler _PD.PrintPage, AddressOf Print_PrintPage

            _PD.Print()

        End If
    End Sub

    ''' <summary>
    ''' Unlike PrintData, this has no "$DO_NOT_PRINT$" check and no copies setting.
    ''' </summary>
    Public Sub PreviewData(ByVal PrinterName As String, ByVal PrintData As DOCData)

        'Declare the Printer 
        _PrinterName = PrinterName
        _TitleString = PrintData.Title
        _SubTitleString = PrintData.SubTitle
        _DataString = PrintData.Data

        _PD = New PrintDocument
        _PD.PrinterSettings.PrinterName = _PrinterName

        _PageWidth = _PD.PrinterSettings.DefaultPageSettings.PrintableArea.Width()

        AddHandler _PD.PrintPage, AddressOf Print_PrintPage

        ' The dialog renders the page through the same Print_PrintPage handler; it is disposed
        ' once the modal window closes.
        Dim PPV As New PrintPreviewDialog
        PPV.Document = _PD
        PPV.WindowState = FormWindowState.Maximized
        PPV.ShowDialog()
        PPV.Dispose()
    End Sub

    ''' <summary>
    ''' Layout runs top to bottom from _TopMargin, each title block advancing by its font height
    ''' plus 3. Example of the fallback: page bounds 850 wide with left margin 5 give 850 - 10 =
    ''' 840.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        'Printing Title
        Dim _CurrentTopMargin As Single = _TopMargin
        ' Mono reports an empty printable area for CUPS queues; the page's own bounds are used then.
        If _PageWidth <= 0 Then _PageWidth = e.PageBounds.Width - 2 * _LeftMargin

        Dim labelRec As Rectangle
        Dim _CenterPageWidth As Single = _PageWidth / 2

        ' Rectangle takes whole numbers, so the Single margin, width and height values are rounded
        ' here.
        labelRec = New Rectangle(_LeftMargin, _CurrentTopMargin, _PageWidth, _TitleFont.GetHeight(e.Graphics) + 3)
        Dim _SFTitle As New StringFormat
        _SFTitle.Alignment = StringAlignment.Center
        e.Graphics.DrawString(_TitleString, _TitleFont, Brushes.Black, labelRec, _SFTitle)

        _CurrentTopMargin = _CurrentTopMargin + _TitleFont.GetHeight(e.Graphics) + 3

        'Printing Sub Title
        labelRec = New Rectangle(_LeftMargin, _CurrentTopMargin, _PageWidth, _SubTitleFont.GetHeight(e.Graphics) + 3)
        e.Graphics.DrawString(_SubTitleString, _SubTitleFont, Brushes.Black, labelRec, _SFTitle)

        _CurrentTopMargin = _CurrentTopMargin + _SubTitleFont.GetHeight(e.Graphics) + 3

        ' Only one page is produced however many data lines there are; lines that run past the
        ' page bottom are not printed.
        e.HasMorePages = False

        'Printing Data
        Dim DataLines() As String
        DataLines = _DataString.Split("|"c)

        Dim StringToPrint As String
        For Each StringToPrint In DataLines
            ' Drawn at a point rather than in a rectangle, so each line is left-aligned and not
            ' wrapped to the page width.
            e.Graphics.DrawString(StringToPrint, _DataFont, Brushes.Black, _LeftMargin, _CurrentTopMargin)
            _CurrentTopMargin = _CurrentTopMargin + _DataFont.GetHeight(e.Graphics)
        Next

        ' With the default of 100 this leaves one inch below the last data line before the closing
        ' dot.
        _CurrentTopMargin = _CurrentTopMargin + _BottomMargin

        'Provide a small space and then a dot . 
        'It also works as a stopper for the printer
        labelRec = New Rectangle(_LeftMargin, _CurrentTopMargin, _PageWidth, _DataFont.GetHeight(e.Graphics) + 3)
        e.Graphics.DrawString(" ", _DataFont, Brushes.Black, labelRec, _SFTitle)

        _CurrentTopMargin = _CurrentTopMargin + _DataFont.GetHeight(e.Graphics)
        labelRec = New Rectangle(_LeftMargin, _CurrentTopMargin, _PageWidth, _DataFont.GetHeight(e.Graphics) + 3)
        ' The dot is centred across the same width as the titles.
        e.Graphics.DrawString(".", _DataFont, Brushes.Black, labelRec, _SFTitle)
    End Sub


End Class
#End Region
