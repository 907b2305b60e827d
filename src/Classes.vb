' Works out the next invoice number for a group or section series, and keeps a fixed list of
' display and refresh settings in a text file. InvoiceNumbePolicy is built with a strategy;
' GetInvoiceNumber first has LoadInvoicePoliceyDetails copy the series row (prefix, start number,
' width, start date, reset policy) into fields, then builds a count query whose table, filter and
' date column follow the strategy and whose date window follows the reset policy, and adds that
' count to the start number. DordeRoEnvironment reads "Environment.Setting" in its constructor,
' one value per line in a fixed order, and falls back to defaults when the read yields nothing.
' UpdateSettings writes the same nineteen values back in that same order, so SetValues and
' UpdateSettings must keep matching line positions. Errors in both classes go to ShowError instead
' of being thrown.
Option Explicit On
Imports System.Data.OleDb
Imports LiveLineD20.DLLObjects
#Region " Invoice Number Series"


Public Class InvoiceNumbePolicy

    ''' <summary>
    ''' Base of the series: the count of invoices already issued is added to it, so a start of 1000
    ''' with 5 counted gives 1005.
    ''' </summary>
    Private _InvoiceStartNumber As Double
    ''' <summary>
    ''' Total width the numeric part is zero-padded to; PadLeft leaves a longer number as it is.
    ''' </summary>
    Private _InvoiceNumberFormat As Integer
    Private _InvoicePrefix As String
    Private _InvoiceStartDate As Date
    Private _InvoiceResetPolicy As AppEnums.INVOICE_RESET_POLICY
    Private _InvoiceStrategies As AppEnums.InvoiceStrategies
    ''' <summary>
    ''' Holds the query being assembled; each GetInvoiceNumber call overwrites it from the template.
    ''' </summary>
    Private _MySql As String = Nothing


    ''' <summary>
    ''' The strategy is fixed for the instance and selects both the series table read here and the
    ''' invoice table counted later.
    ''' </summary>
    Public Sub New(ByVal InvoiceStrategies As AppEnums.InvoiceStrategies)

        _InvoiceStrategies = InvoiceStrategies

    End Sub

    ''' <summary>
    ''' Copies the first matching series row into the fields and returns True; returns False when no
    ''' row matches, and also when an exception is shown, since the function then ends with its
    ''' default Boolean value.
    ''' </summary>
    Private Function LoadInvoicePoliceyDetails(ByVal InvoiceGroupID As Short, ByVal SectionAutoID As String) As Boolean
        Try

            Dim MyDR() As DataRow
            Dim MyDT As New DataTable

            Select Case _InvoiceStrategies
                Case AppEnums.InvoiceStrategies.GROUPWISE
                    'use group series
                    MyDT = objBuffer.GetInvoiceGroups
                    ' If several groups share the ID, only the first row is used below.
                    MyDR = MyDT.Select("InvoiceGroupID=" & InvoiceGroupID & "")

                Case AppEnums.InvoiceStrategies.SECTIONWISE
                    'use section  series
                    MyDT = objBuffer.GetSections
                    ' Quotes are doubled so the ID stays a valid string literal inside the
                    ' DataTable filter expression.
                    MyDR = MyDT.Select("SectionAutoID='" & Replace(SectionAutoID, "'", "''") & "'")
                Case Else
                    ' MyDT is still the new empty table here, so no rows come back and the
                    ' function returns False; GetInvoiceNumber therefore only continues for the
                    ' two known strategies.
                    MyDR = MyDT.Select
            End Select

            If MyDR.Length = 0 Then
                Return False
            End If

            _InvoicePrefix = MyDR(0).Item("InvoicePrefix").ToString
            ' Val reads the leading numeric part, so text that isn't a number becomes 0.
            _InvoiceStartNumber = Val(MyDR(0).Item("InvoiceStartNumber").ToString)
            _InvoiceNumberFormat = Val(MyDR(0).Item("InvoiceNumberFormat").ToString)


            ' On DBNull the field keeps whatever an earlier load left there, or the Date default
            ' on the first load.
            If Not MyDR(0).Item("InvoiceStartDate") Is DBNull.Value Then
                ' Formatting to a day pattern and parsing back drops any time of day from the
                ' stored date.
                _InvoiceStartDate = CDate(Format(MyDR(0).Item("InvoiceStartDate"), "dd MMM yyyy").ToString)
            End If

            ' The numeric reset type ID is stored directly as the enum value.
            _InvoiceResetPolicy = Val(MyDR(0).Item("InvoiceResetTypeID").ToString)


            Return True


        Catch
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Function

    ''' <summary>
    ''' Returns the prefix plus the zero-padded sum of start number and issued count, "0" when the
    ''' series or the count is missing, and Nothing when an exception occurs first. For example,
    ''' prefix "INV", start 1, width 5 and 41 counted give "INV00042".
    ''' </summary>
    Public Function GetInvoiceNumber(ByVal InvoiceGroupID As Integer, ByVal SectionAutoID As String, ByVal MyDateTime As Date) As String

        Dim InvoiceNumber As String = Nothing

        Try

            If LoadInvoicePoliceyDetails(InvoiceGroupID, SectionAutoID) = False Then
                Return "0"
            End If

            ' MyTableName, MyCondition and varMyDate are placeholders replaced below. Rows sharing
            ' one GroupAutoID count once, and only rows not deleted and carrying a non-empty,
            ' non-"0" invoice number are counted.
            _MySql = "SELECT COUNT(DISTINCT GroupAutoID) AS InvoiceStartNumber FROM MyTableName WHERE IsDeleted=0 AND InvoiceNumber<>'0' AND InvoiceNumber IS NOT NULL AND InvoiceNumber<>'' MyCondition"


            ' Both placeholders are always replaced here, because any other strategy already
            ' returned "0" after the policy load.
            Select Case _InvoiceStrategies
                Case AppEnums.InvoiceStrategies.GROUPWISE
                    'use group series

                    _MySql = _MySql.Replace("MyTableName", "tblSettlement30")
                    _MySql = _MySql.Replace("MyCondition", "AND InvoiceGroupID=" & InvoiceGroupID & "")

                Case AppEnums.InvoiceStrategies.SECTIONWISE
                    'use section  series
                    _MySql = _MySql.Replace("MyTableName", "tblInvoice30")
                    _MySql = _MySql.Replace("MyCondition", "AND SectionAutoID='" & Replace(SectionAutoID, "'", "''") & "'")
            End Select

            ' The date clauses use the varMyDate placeholder, so they must be appended before the
            ' column rename further down or they would keep the placeholder text.
            Select Case _InvoiceResetPolicy
                Case AppEnums.INVOICE_RESET_POLICY.AS_ON_PERTICULAR_DATE
                    ' Counts only rows on or after the series start date, so numbering restarts
                    ' from the start number at that date.
                    _MySql = _MySql & " AND varMyDate>='" & Format(_InvoiceStartDate, "dd MMM yyyy") & "'"

                Case AppEnums.INVOICE_RESET_POLICY.DAILY
                    Dim MyDate As Date = MyDateTime
                    ' Matches rows whose date, formatted by the database to the same day pattern,
                    ' equals the given day, so the count restarts each day.
                    _MySql = _MySql & " AND FORMAT(varMyDate,'dd MMM yyyy')='" & Format(MyDate, "dd MMM yyyy") & "'"

                Case AppEnums.INVOICE_RESET_POLICY.MONTHLY
                    ' The first of the given month; for the 17th of a month the window runs from
                    ' the 1st to the 17th at 23:59:59.
                    Dim MonthStartDate As Date = Format(New Date(MyDateTime.Year, MyDateTime.Month, 1), "dd MMM yyyy")
                    _MySql = _MySql & " AND varMyDate BETWEEN '" & Format(MonthStartDate, "dd MMM yyyy") & "' AND '" & Format(MyDateTime, "dd MMM yyyy") & " 23:59:59'"

                Case AppEnums.INVOICE_RESET_POLICY.YEARLY
                    ' The window starts on 1 April of the year taken from DB.GetDateTime, not from
                    ' MyDateTime, and ends at the end of the MyDateTime day.
                    Dim MonthStartDate As Date = Format(New Date(DB.GetDateTime.Year, 4, 1), "dd MMM yyyy")
                    _MySql = _MySql & " AND varMyDate BETWEEN '" & Format(MonthStartDate, "dd MMM yyyy") & "' AND '" & Format(MyDateTime, "dd MMM yyyy") & " 23:59:59'"

                ' No date clause is added, so the count covers every issued invoice in the series.
                Case AppEnums.INVOICE_RESET_POLICY.NEVER

            End Select


            ' The placeholder becomes the date column of the chosen table, including inside any
            ' reset-policy clause added above.
            Select Case _InvoiceStrategies
                Case AppEnums.InvoiceStrategies.GROUPWISE
                    'use group series
                    _MySql = _MySql.Replace("varMyDate", "InvoiceDate")

                Case AppEnums.InvoiceStrategies.SECTIONWISE
                    'use section  series
                    _MySql = _MySql.Replace("varMyDate", "CheckInDateTime")
            End Select

            Dim MyDR As Common.DbDataReader = DB.LoadDataReader(_MySql)

            Dim InVeneerNumber As Double = 0

            ' The query returns one row holding the count under the InvoiceStartNumber alias.
            If MyDR.Read = True Then
                InVeneerNumber = MyDR.Item("InvoiceStartNumber")
                InVeneerNumber = _InvoiceStartNumber + InVeneerNumber
            Else
                ' "0" is the same result used when no series row exists.
                Return "0"
            End If

            MyDR.Close()

            ' For example, 42 with width 5 becomes "00042".
            InvoiceNumber = _InvoicePrefix & InVeneerNumber.ToString.PadLeft(_InvoiceNumberFormat, "0")

        Catch
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
        ' Stays Nothing if an exception is caught before the number is built.
        Return InvoiceNumber
    End Function

End Class

#End Region


#Region " DordeRo Enviornment "

''' <summary>
''' Each setting has a fixed line position in the file; properties change only memory until
''' UpdateSettings is called.
''' </summary>
Public Class DordeRoEnvironment

    ''' <summary>
    ''' Name passed to both ReadFile and WriteFile, so load and save use the same file.
    ''' </summary>
    Private _FileName As String = "Environment.Setting"
    Private _Setting1 As Boolean = False
    Private _Setting2 As Boolean = False
    Private _Setting3 As Boolean = False
    Private _Setting4 As Boolean = False
    Private _Setting5 As Boolean = False
    Private _Setting6 As Boolean = False
    Private _Setting7 As Boolean = False
    Private _Setting8 As Boolean = False
    Private _Setting9 As Boolean = False
    Private _Setting10 As Boolean = False
    Private _SettlementShowGroup As Boolean = False
    Private _InvoiceAmountView As Invoice30.InvoiceAmountView = Invoice30.InvoiceAmountView.NET_AMOUNT
    Private _SortItemViewBy As Invoice30.SortItemViewBy = Invoice30.SortItemViewBy.INSERTION_DATE_TIME
    ''' <summary>
    ''' These defaults must match ResetValues, which sets the same values when the file gives
    ''' nothing.
    ''' </summary>
    Private _POSRefreshTime As Double = 60000
    Private _AnalysisRefreshTime As Double = 60000
    Private _SettlmentRefreshTime As Double = 60000
    Private _POSRefreshMode As Boolean = False
    Private _AnalysisRefreshMode As Boolean = False
    Private _SettlmentRefreshMode As Boolean = False

    Public Property Setting1() As Boolean
        Get
            Return _Setting1
        End Get
        Set(ByVal value As Boolean)
            _Setting1 = value
        End Set
    End Property

    Public Property Setting2() As Boolean
        Get
            Return _Setting2
        End Get
        Set(ByVal value As Boolean)
            _Setting2 = value
        End Set
    End Property

    Public Property Setting3() As Boolean
        Get
            Return _Setting3
        End Get
        Set(ByVal value As Boolean)
            _Setting3 = value
        End Set
    End Property

    Public Property Setting4() As Boolean
        Get
            Return _Setting4
        End Get
        Set(ByVal value As Boolean)
            _Setting4 = value
        End Set
    End Property

    Public Property Setting5() As Boolean
        Get
            Return _Setting5
        End Get
        Set(ByVal value As Boolean)
            _Setting5 = value
        End Set
    End Property

    Public Property Setting6() As Boolean
        Get
            Return _Setting6
        End Get
        Set(ByVal value As Boolean)
            _Setting6 = value
        End Set
    End Property

    Public Property Setting7() As Boolean
        Get
            Return _Setting7
        End Get
        Set(ByVal value As Boolean)
            _Setting7 = value
        End Set
    End Property

    Public Property Setting8() As Boolean
        Get
            Return _Setting8
        End Get
        Set(ByVal value As Boolean)
            _Setting8 = value
        End Set
    End Property

    Public Property Setting9() As Boolean
        Get
            Return _Setting9
        End Get
        Set(ByVal value As Boolean)
            _Setting9 = value
        End Set
    End Property

    Public Property Setting10() As Boolean
        Get
            Return _Setting10
        End Get
        Set(ByVal value As Boolean)
            _Setting10 = value
        End Set
    End Property

    Public Property SettlementShowGroup() As Boolean
        Get
            Return _SettlementShowGroup
        End Get
        Set(ByVal value As Boolean)
            _SettlementShowGroup = value
        End Set
    End Property

    Public Property InvoiceAmountView() As Invoice30.InvoiceAmountView
        Get
            Return _InvoiceAmountView
        End Get
        Set(ByVal value As Invoice30.InvoiceAmountView)
            _InvoiceAmountView = value
        End Set
    End Property

    Public Property SortItemViewBy() As Invoice30.SortItemViewBy
        Get
            Return _SortItemViewBy
        End Get
        Set(ByVal value As Invoice30.SortItemViewBy)
            _SortItemViewBy = value
        End Set
    End Property

    Public Property POSRefreshTime() As Double
        Get
            Return _POSRefreshTime
        End Get
        Set(ByVal value As Double)
            _POSRefreshTime = value
        End Set
    End Property

    Public Property AnalysisRefreshTime() As Double
        Get
            Return _AnalysisRefreshTime
        End Get
        Set(ByVal value As Double)
            _AnalysisRefreshTime = value
        End Set
    End Property

    Public Property SettlmentRefreshTime() As Double
        Get
            Return _SettlmentRefreshTime
        End Get
        Set(ByVal value As Double)
            _SettlmentRefreshTime = value
        End Set
    End Property

    Public Property POSRefreshMode() As Boolean
        Get
            Return _POSRefreshMode
        End Get
        Set(ByVal value As Boolean)
            _POSRefreshMode = value
        End Set
    End Property

    Public Property AnalysisRefreshMode() As Boolean
        Get
            Return _AnalysisRefreshMode
        End Get
        Set(ByVal value As Boolean)
            _AnalysisRefreshMode = value
        End Set
    End Property

    Public Property SettlmentRefreshMode() As Boolean
        Get
            Return _SettlmentRefreshMode
        End Get
        Set(ByVal value As Boolean)
            _SettlmentRefreshMode = value
        End Set
    End Property

    ''' <summary>
    ''' A read returning Nothing or no lines leaves defaults; otherwise the lines are applied in
    ''' order by SetValues.
    ''' </summary>
    Public Sub New()

        Try

            Dim MyString() As String = LiveLineD20.LiveLine20Functions.ReadFile(_FileName, vbNewLine)

            If MyString Is Nothing Then
                ResetValues()
                Exit Sub
            End If
            If MyString.Length = 0 Then
                ResetValues()
                Exit Sub
            End If

            SetValues(MyString)


        Catch
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the field initializers so defaults are the same whether set at construction or here.
    ''' </summary>
    Private Sub ResetValues()
        Try
            _Setting1 = False
            _Setting2 = False
            _Setting3 = False
            _Setting4 = False
            _Setting5 = False
            _Setting6 = False
            _Setting7 = False
            _Setting8 = False
            _Setting9 = False
            _Setting10 = False
            _InvoiceAmountView = Invoice30.InvoiceAmountView.NET_AMOUNT
            _SettlementShowGroup = False
            _SortItemViewBy = Invoice30.SortItemViewBy.INSERTION_DATE_TIME
            _POSRefreshTime = 60000
            _AnalysisRefreshTime = 60000
            _SettlmentRefreshTime = 60000
            _POSRefreshMode = False
            _AnalysisRefreshMode = False
            _SettlmentRefreshMode = False
        Catch
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub


    Private Sub SetValues(ByVal MyString() As String)
        Try


            ' A flag turns on only for the text "TRUE" in any case with surrounding spaces
            ' ignored; any other text leaves it at its default False.
            If MyString(0).ToString.ToUpper.Trim = "TRUE" Then _Setting1 = True
            If MyString(1).ToString.ToUpper.Trim = "TRUE" Then _Setting2 = True
            If MyString(2).ToString.ToUpper.Trim = "TRUE" Then _Setting3 = True
            If MyString(3).ToString.ToUpper.Trim = "TRUE" Then _Setting4 = True
            If MyString(4).ToString.ToUpper.Trim = "TRUE" Then _Setting5 = True
            If MyString(5).ToString.ToUpper.Trim = "TRUE" Then _Setting6 = True
            If MyString(6).ToString.ToUpper.Trim = "TRUE" Then _Setting7 = True
            If MyString(7).ToString.ToUpper.Trim = "TRUE" Then _Setting8 = True
            If MyString(8).ToString.ToUpper.Trim = "TRUE" Then _Setting9 = True
            If MyString(9).ToString.ToUpper.Trim = "TRUE" Then _Setting10 = True
            ' The enum comes from its numeric value, matching how UpdateSettings writes it;
            ' non-numeric text throws and ends loading here.
            _InvoiceAmountView = CInt(MyString(10))
            _SortItemViewBy = CInt(MyString(11))
            If MyString(12).ToString.ToUpper.Trim = "TRUE" Then _SettlementShowGroup = True
            ' The refresh times are read as numbers; text that doesn't convert throws and leaves
            ' this and later fields at defaults.
            _POSRefreshTime = CDbl(MyString(13))
            _AnalysisRefreshTime = CDbl(MyString(14))
            _SettlmentRefreshTime = CDbl(MyString(15))
            If MyString(16).ToString.ToUpper.Trim = "TRUE" Then _POSRefreshMode = True
            If MyString(17).ToString.ToUpper.Trim = "TRUE" Then _AnalysisRefreshMode = True
            If MyString(18).ToString.ToUpper.Trim = "TRUE" Then _SettlmentRefreshMode = True
        Catch
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the values in the exact order SetValues reads them. CStr gives "True" or "False" for
    ''' flags, which SetValues matches after upper-casing, and the numeric value for the enums,
    ''' which CInt reads back.
    ''' </summary>
    Public Sub UpdateSettings()
        Try
            Dim MyString As String
            MyString = CStr(_Setting1)
            MyString = MyString & vbNewLine & CStr(_Setting2)
            MyString = MyString & vbNewLine & CStr(_Setting3)
            MyString = MyString & vbNewLine & CStr(_Setting4)
            MyString = MyString & vbNewLine & CStr(_Setting5)
            MyString = MyString & vbNewLine & CStr(_Setting6)
            MyString = MyString & vbNewLine & CStr(_Setting7)
            MyString = MyString & vbNewLine & CStr(_Setting8)
            MyString = MyString & vbNewLine & CStr(_Setting9)
            MyString = MyString & vbNewLine & CStr(_Setting10)
            MyString = MyString & vbNewLine & CStr(_InvoiceAmountView)
            MyString = MyString & vbNewLine & CStr(_SortItemViewBy)
            MyString = MyString & vbNewLine & CStr(_SettlementShowGroup)
            MyString = MyString & vbNewLine & CStr(_POSRefreshTime)
            MyString = MyString & vbNewLine & CStr(_AnalysisRefreshTime)
            MyString = MyString & vbNewLine & CStr(_SettlmentRefreshTime)
            MyString = MyString & vbNewLine & CStr(_POSRefreshMode)
            MyString = MyString & vbNewLine & CStr(_AnalysisRefreshMode)
            MyString = MyString & vbNewLine & CStr(_SettlmentRefreshMode)
            ' Trim only removes whitespace at the ends of the whole text; the line separators
            ' between values stay.
            LiveLineD20.LiveLine20Functions.WriteFile(_FileName, MyString.Trim, True)
        Catch
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

End Class

#End Region
