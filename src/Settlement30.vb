Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' One bill's settlement: a row of tblSettlement30.
''' </summary>
Public Class Settlement30

    Public Enum SearchMode
        LOAD
        SEARCH
    End Enum

    Public Property SettlementAutoID As String
    Public Property SessionAutoID As String
    Public Property GroupAutoID As String
    Public Property ReferenceAutoID As String
    Public Property AllianceAutoID As String
    Public Property SalePointTitle As String
    Public Property InvoiceNumber As String
    Public Property Narration As String
    Public Property GuestName As String
    Public Property SectionAutoID As String
    Public Property UserAutoID As String
    Public Property AuthenticationSignature As String
    Public Property InvoiceDate As Date
    Public Property PaymentDate As Date
    Public Property SettlementDateTime As Date
    Public Property CheckoutDateTime As Date
    Public Property InvoiceGroupID As Integer
    Public Property GuestCount As Integer
    Public Property TimeSlabID As Short
    Public Property IsModified As Integer
    Public Property IsDeleted As Integer
    ''' <summary>
    ''' True once paid, complimentary, void or room service. The callers test it as a Boolean
    ''' ("= True", "If ... Then") and write 1, 0, -1 or the SettlementStatusID values into it; the
    ''' table stores it as 1 or 0.
    ''' </summary>
    Public Property IsSettled As Boolean
    Public Property SettlementTypeID As AppEnums.SettlementTypeID
    Public Property NetPaidAmount As Double
    Public Property PaidCashAmount As Double
    Public Property PaidCreditCard As Double
    Public Property PaidRoomService As Double
    Public Property PaidMembershipCard As Double
    Public Property PaidCoupon As Double
    Public Property PaidCreditOnly As Double
    Public Property PaidComplementary As Double
    Public Property PaidOtherAmount As Double
    Public Property TipAmount As Double

    Private Shared ReadOnly _Columns() As String = {"SettlementAutoID", "SessionAutoID", "GroupAutoID", "ReferenceAutoID", "AllianceAutoID", "SalePointTitle", "InvoiceNumber", "Narration", "GuestName", "SectionAutoID", "UserAutoID", "AuthenticationSignature", "InvoiceDate", "PaymentDate", "SettlementDateTime", "CheckoutDateTime", "InvoiceGroupID", "GuestCount", "TimeSlabID", "IsModified", "IsDeleted", "IsSettled", "SettlementTypeID", "NetPaidAmount", "PaidCashAmount", "PaidCreditCard", "PaidRoomService", "PaidMembershipCard", "PaidCoupon", "PaidCreditOnly", "PaidComplementary", "PaidOtherAmount", "TipAmount"}
    Private _IsNew As Boolean = True

    Public Sub New()
    End Sub

    ''' <summary>Loads the row with this key; an unknown key gives an empty, new settlement.</summary>
    Public Sub New(ByVal SettlementAutoID As String)
        Try
            Dim MyTable As DataTable = DB.Query("SELECT * FROM tblSettlement30 WHERE SettlementAutoID=@p0", SettlementAutoID)
            If MyTable.Rows.Count = 0 Then
                Me.SettlementAutoID = SettlementAutoID
                Exit Sub
            End If
            For Each MyColumn As String In _Columns
                If Not IsDBNull(MyTable.Rows(0)(MyColumn)) Then CallByName(Me, MyColumn, CallType.Let, MyTable.Rows(0)(MyColumn))
            Next
            _IsNew = False
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' The bills of the cash counter's list, by invoice date and number. SEARCH: the bills dated
    ''' FromDate to ToDate whose number contains InvoiceNumber. LOAD: the bills dated FromDate to
    ''' ToDate, and the ones before them still unsettled. Non-chargeable bills only when asked.
    ''' InvoiceStatus is left blank for the screen to fill in.
    ''' </summary>
    Public Function LoadTransactions(ByVal Mode As SearchMode, ByVal IncludeNonChargeable As Boolean, ByVal InvoiceNumber As String, ByVal FromDate As Date, ByVal ToDate As Date) As DataTable
        Dim MySQL As String = "SELECT s.SettlementAutoID, s.SettlementTypeID, s.IsSettled, c.SectionTitle, g.InvoiceGroupTitle, s.SalePointTitle," & _
            " s.InvoiceNumber, s.InvoiceDate, s.NetPaidAmount, '' AS InvoiceStatus, s.GroupAutoID, s.SessionAutoID" & _
            " FROM tblSettlement30 s LEFT JOIN tblSection c ON c.SectionAutoID=s.SectionAutoID" & _
            " LEFT JOIN ST_InvoiceGroup g ON g.InvoiceGroupID=s.InvoiceGroupID" & _
            " WHERE s.IsDeleted=0 AND (@p2=1 OR s.SettlementTypeID<>" & CInt(AppEnums.SettlementTypeID.NON_CHARGEABLE) & ")"
        If Mode = SearchMode.SEARCH Then
            MySQL &= " AND s.InvoiceDate>=@p0 AND s.InvoiceDate<@p1 AND s.InvoiceNumber LIKE @p3"
        Else
            MySQL &= " AND s.InvoiceDate<@p1 AND (s.InvoiceDate>=@p0 OR s.IsSettled=0)"
        End If
        MySQL &= " ORDER BY s.InvoiceDate, s.InvoiceNumber"
        Dim MyTable As DataTable = DB.Query(MySQL, FromDate.Date, ToDate.Date.AddDays(1), If(IncludeNonChargeable, 1, 0), "%" & If(InvoiceNumber, "") & "%")
        ' The screen writes the status letters into InvoiceStatus and compares IsSettled with 1.
        Dim MyResult As DataTable = MyTable.Clone
        MyResult.Columns("IsSettled").DataType = GetType(Integer)
        MyResult.Columns("SettlementTypeID").DataType = GetType(Integer)
        MyResult.Columns("InvoiceStatus").DataType = GetType(String)
        For Each MyColumn As DataColumn In MyResult.Columns
            MyColumn.ReadOnly = False
            If MyColumn.DataType Is GetType(String) Then MyColumn.MaxLength = -1
        Next
        For Each MyRow As DataRow In MyTable.Rows
            MyResult.ImportRow(MyRow)
        Next
        Return MyResult
    End Function

    ''' <summary>Writes the row: an insert for a new settlement, else an update of every column.</summary>
    Public Sub Update()
        Try
            Dim Values As New List(Of Object)
            For Each MyColumn As String In _Columns
                Values.Add(CallByName(Me, MyColumn, CallType.Get))
            Next
            Dim Names As New List(Of String)
            For i As Integer = 0 To _Columns.Length - 1
                Names.Add(If(_IsNew, "@p" & i, _Columns(i) & "=@p" & i))
            Next
            If _IsNew Then
                DB.Run("INSERT INTO tblSettlement30 (" & String.Join(",", _Columns) & ") VALUES (" & String.Join(",", Names) & ")", Values.ToArray)
            Else
                DB.Run("UPDATE tblSettlement30 SET " & String.Join(",", Names.GetRange(1, Names.Count - 1)) & " WHERE SettlementAutoID=@p0", Values.ToArray)
            End If
            _IsNew = False
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

End Class
