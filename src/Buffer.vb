' Loads lookup tables from the database and keeps them in DataTable fields: sections, staff and
' member contacts, price lists, invoice groups and permit holders. It also offers helpers to bind
' a table to a list control and to look up values in a table. The constructor calls Refresh, which
' loads five of the tables straight away. Each Get property loads its table again when that
' table's Boolean flag is still false. Query failures go to ShowError, and the field keeps
' whatever value it held before.
Imports LiveLineD20
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects

Public Class Buffer

#Region " Properties / Fields"
    Private _SectionsLoaded As Boolean = False
    Private _Sections As DataTable
    Private _StaffMembers As DataTable
    Private _StaffMembersLoaded As Boolean = False
    Private _MembersLoaded As Boolean = False
    Private _Members As DataTable
    Private _PermitLoaded As Boolean = False
    Private _PermitInfo As DataTable
    Private _PriceListLoaded As Boolean = False
    Private _PriceList As DataTable
    Private _InvoiceGroup As DataTable
    Private _InvoiceGroupLoaded As Boolean = False

#End Region

#Region "Constructor and Initializtion Method(s)"

    Sub New()
        Refresh()
    End Sub

    ''' <summary>
    ''' Loads five tables in sequence. Permit information is not among them, so it is first queried
    ''' when GetPermitHolders is read. Calling this again replaces each cached field with the result
    ''' of a new query.
    ''' </summary>
    Public Sub Refresh()
        LoadSections()
        LoadStaffMembers()
        LoadMember()
        LoadPriceLists()
        LoadInvoiceGroups()
    End Sub

#End Region

#Region "Section"

    ''' <summary>
    ''' Lazy access: if the flag is false, the load runs again before the cached field is returned.
    ''' </summary>
    ReadOnly Property GetSections() As DataTable
        Get
            If _SectionsLoaded = False Then
                LoadSections()
            End If
            Return _Sections
        End Get
    End Property

    Private Sub LoadSections()
        Try
            _Sections = DB.ExecuteQuery("SELECT * FROM tblSection WHERE IsDeleted=0 ORDER BY SectionTitle")
            ' The flag is set only after ExecuteQuery returns without throwing. A failed load
            ' therefore leaves it false, and the next read of GetSections retries the query.
            _SectionsLoaded = True
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

#End Region

#Region "Staff"
    ReadOnly Property GetStaffMembers() As DataTable
        Get
            If _StaffMembersLoaded = False Then
                LoadStaffMembers()
            End If
            Return _StaffMembers
        End Get
    End Property

    Private Sub LoadStaffMembers()
        Try
            ' Staff and members share ST_ContactManager. This load keeps rows with
            ' ContactSubTypeID 3 and sorts them by ContactTitle, while LoadMember keeps sub-type
            ' 1.
            _StaffMembers = DB.ExecuteQuery("SELECT * FROM ST_ContactManager WHERE IsDeleted=0 AND ContactSubTypeID=" & 3 & " ORDER BY ContactTitle")
            _StaffMembersLoaded = True
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
#End Region

#Region "Members"
    ReadOnly Property GetMembers() As DataTable
        Get
            If _MembersLoaded = False Then
                LoadMember()
            End If
            Return _Members
        End Get
    End Property

    ''' <summary>
    ''' This is a public Function, unlike the private Load subs, so callers can reload and receive
    ''' the members table directly. On an exception it returns the previous _Members, which is
    ''' Nothing before the first successful load.
    ''' </summary>
    Function LoadMember() As DataTable
        Try
            Dim mQuery As String = "SELECT * FROM ST_ContactManager WHERE IsDeleted=0 AND ContactSubTypeID=" & 1 & ""
            _Members = DB.ExecuteQuery(mQuery)
        Catch ex As Exception
            ShowError(Err())
        End Try
        Return _Members
    End Function
#End Region

#Region "Permit Informations"
    ReadOnly Property GetPermitHolders() As DataTable
        Get
            If _PermitLoaded = False Then
                LoadPermitInformation()
            End If
            Return _PermitInfo
        End Get
    End Property

    ''' <summary>
    ''' Keeps permits that are not deleted, whose expiry date is no earlier than one day before now,
    ''' and that have no tblSettlement30 row referencing them with today's invoice date. Both dates
    ''' are formatted as day-month-year text, so the time of day is ignored. For example, a permit
    ''' invoiced at 09:00 today stays excluded for the rest of the day, while one invoiced yesterday
    ''' appears again.
    ''' </summary>
    Function LoadPermitInformation() As DataTable
        Try
            Dim mQuery As String = "SELECT PermitInformationAutoID,PermitNumber,PermitHolderName,ExpiryDate FROM tblPermitInformation" _
            & " WHERE IsDeleted=0 AND ExpiryDate>=DATEADD(""d"", -1, NOW())" _
            & " AND PermitInformationAutoID NOT IN (SELECT ReferenceAutoID FROM tblSettlement30 WHERE ReferenceAutoID IS NOT NULL AND FORMAT(InvoiceDate,'dd MMM yyyy')=FORMAT(NOW(),'dd MMM yyyy'))"
            _PermitInfo = DB.ExecuteQuery(mQuery)
        Catch ex As Exception
            ShowError(Err())
        End Try
        Return _PermitInfo
    End Function

    ''' <summary>
    ''' Applies the same filter as LoadPermitInformation but fetches only a single row. It returns
    ''' that row's PermitInformationAutoID as a string, or Nothing when no permit qualifies. There
    ''' is no Try block here, so query errors propagate to the caller.
    ''' </summary>
    Public Function GetPermitAutoID() As String
        Dim mQuery As String
        Dim mTable As DataTable
        mQuery = "SELECT TOP 1 *, PermitInformationAutoID,PermitNumber,PermitHolderName,ExpiryDate FROM tblPermitInformation" _
            & " WHERE IsDeleted=0 AND ExpiryDate>=DATEADD('d', -1, NOW())" _
            & " AND PermitInformationAutoID NOT IN (SELECT ReferenceAutoID FROM tblSettlement30 WHERE ReferenceAutoID IS NOT NULL AND FORMAT(InvoiceDate,'dd MMM yyyy')=FORMAT(NOW(),'dd MMM yyyy'))"
        mTable = DB.ExecuteQuery(mQuery)
        mTable.DefaultView.Sort = "PermitNumber"
        mTable = mTable.DefaultView.Table
        If mTable.Rows.Count = 0 Then Return Nothing
        Return CStr(mTable.Rows(0).Item("PermitInformationAutoID"))
    End Function
#End Region

#Region "PriceList"
    ReadOnly Property GetPriceLists() As DataTable
        Get
            If _PriceListLoaded = False Then
                LoadPriceLists()
            End If
            Return _PriceList
        End Get
    End Property

    Function LoadPriceLists() As DataTable
        Try
            Dim mQuery As String = LoadQuery.GetQuery(66)
            _PriceList = DB.ExecuteQuery(mQuery)
        Catch ex As Exception
            ShowError(Err())
        End Try
        Return _PriceList
    End Function
#End Region

#Region "Invoice Group"
    ReadOnly Property GetInvoiceGroups() As DataTable
        Get
            If _InvoiceGroupLoaded = False Then
                LoadInvoiceGroups()
            End If
            Return _InvoiceGroup
        End Get
    End Property

    Private Sub LoadInvoiceGroups()
        Try
            _InvoiceGroup = DB.ExecuteQuery("SELECT * FROM ST_InvoiceGroup WHERE IsDeleted=0 ORDER BY InvoiceGroupTitle")
            _InvoiceGroupLoaded = True
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
#End Region

#Region "Common"

    ''' <summary>
    ''' MyControl is typed Object, so DataSource, DisplayMember and ValueMember are resolved late,
    ''' at run time. A control without these members throws, and the Catch reports it through
    ''' ShowError.
    ''' </summary>
    Public Sub PopulateContains(ByVal MyControl As Object, ByVal MyTable As DataTable, ByVal TextField As String, ByVal ValueField As String)
        Try
            With MyControl
                .DataSource = MyTable
                .DisplayMember = TextField
                .ValueMember = ValueField
            End With
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataTable.Select filter. With IsID the value is inserted unquoted, for numeric
    ''' keys. Otherwise it is quoted and any single quotes are doubled, so the key Name with the
    ''' value O'Neil becomes Name='O''Neil'. The result is ReturnColumn of the first matching row as
    ''' text, or Nothing when no row matches or an error occurs.
    ''' </summary>
    Public Function GetCaption(ByVal MyDataTable As DataTable, ByVal KeyColume As String, ByVal KeyValue As String, ByVal ReturnColumn As String, Optional ByVal IsID As Boolean = False) As String
        Dim _RetVal As String = Nothing
        Try
            Dim RowCondition As String = Nothing
            If IsID = True Then
                RowCondition = KeyColume & "=" & KeyValue
            Else
                RowCondition = KeyColume & "='" & Replace(KeyValue, "'", "''") & "'"
            End If
            Dim _NewRows As DataRow() = MyDataTable.Select(RowCondition)
            If _NewRows.Length = 0 Then Return Nothing
            _RetVal = _NewRows(0).Item(ReturnColumn).ToString
        Catch ex As Exception
            ShowError(Err())
        End Try
        Return _RetVal
    End Function
#End Region

#Region "Data Table"

    Private _DataTable As DataTable
    Private _DataTableLoaded As Boolean = False

    ReadOnly Property GetDataTable() As DataTable
        Get
            If _DataTableLoaded = False Then
                LoadDataTable()
            End If
            Return _DataTable
        End Get
    End Property

    Sub LoadDataTable()
        Try
            Dim sqlText As String = ""
            _DataTable = DB.ExecuteQuery(sqlText)
            _DataTableLoaded = True
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row matching a Select filter expression, or Nothing when there is none. A
    ''' malformed condition throws to the caller, because there is no Try block here.
    ''' </summary>
    Function GetRow(ByVal MyTable As DataTable, ByVal MyCondition As String) As DataRow
        Dim _Rows As DataRow() = MyTable.Select(MyCondition)
        If _Rows.Length > 0 Then
            Return _Rows(0)
        End If
        Return Nothing
    End Function

#End Region

End Class
