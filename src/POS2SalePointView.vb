' Keeps an in-memory, paged view of sale points, which are tblSession rows grouped by tblSection
' rows, and writes every change back to the database. The paging constructor seeds sessions when
' this machine sees none, then LoadSalePoints reads sessions and sections, frees occupied points
' that have no open invoice, and numbers the non-empty, unblocked sections 1..n in a MyOrder
' column. Each public operation finds a row by SessionAutoID in _SalePointView, checks the current
' status with IsValideOperation, edits the row, and persists it through UpdateSession, AddSession
' or RemoveSession. GetPage and ChangeSectionPage then keep _CurrentSectionStatus in step and
' raise ChangeSection and ShowPage for the screen.
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects


Public Class POS2SalePointView


#Region "Enums - Const - Structures"
    ''' <summary>
    ''' Scratch text for SQL, shared by every method; each method overwrites it before running a
    ''' statement, so nothing should rely on its value between calls.
    ''' </summary>
    Private _MySql As String = Nothing

    ''' <summary>
    ''' Keys that IsValideOperation uses to choose which statuses permit an action. SetGuestDetails
    ''' also uses SET_DISCOUNT. ADD_SALE_POINT has no rule there, so checking it returns False.
    ''' </summary>
    Public Enum SalePointOperations
        OPEN_SALE_POINT = 0
        FREE_SALE_POINT = 1
        ADD_SALE_POINT = 2
        RSERVE_SALE_POINT = 3
        SET_DISCOUNT = 4
        SET_SALE_PERSON = 5
        SET_SALE_POINT_TITLE = 6
        BLOCK_UNBLOCK_SALE_POINT = 7
        LOCK_UNLOCK_SALE_POINT = 8
    End Enum

    ''' <summary>
    ''' These numbers are stored in tblSession.SalePointStatusID and written into filter and SQL
    ''' strings. They are not contiguous (RESERVED is 51), so stored rows must keep these exact
    ''' values.
    ''' </summary>
    Public Enum SalePointStatus
        FREE = 0
        OCCUPIED = 1
        EDITED = 2
        BLOCK = 3
        RESERVED = 51
        NOT_AVAILABLE = -1
    End Enum

    ''' <summary>
    ''' Stored in SalePointTypeID. Fixed points come from a section's title list. Dynamic points
    ''' come from delivery or take-away seeding and from AddSalePoint. FreeSalePoint deletes a
    ''' dynamic point that is not a default one instead of resetting it.
    ''' </summary>
    Public Enum SalePointType
        FIXED_SALE_POINT = 1
        DYNAMICE_SALE_POINT = 2
        ROOM_SERVICE = 3
        EDITED_SALE_POINT = 4
    End Enum

    ''' <summary>
    ''' Snapshot of the displayed section. ChangeSectionPage and GetPage fill it, and AddSalePoint
    ''' and SelectSalePoint read it. Because it is a Structure, the ChangeSection event and
    ''' GetCurrentSectionStatus hand out copies, but the DataRow and array fields inside still refer
    ''' to the live rows.
    ''' </summary>
    Public Structure SectionStatus
        ''' <summary>
        ''' Holds the MyOrder position (1..active section count), not tblSection.SectionOrder, which
        ''' may have gaps.
        ''' </summary>
        Public SectionOrder As Short
        Public SectionContent As DataRow
        Public SectionPageCount As Short
        Public SectionPageNumber As Short
        Public SectionAutoID As String
        Public SectionTitle As String
        Public SectionDefaultPriceListID As Short
        Public SectionType As AppEnums.SectionType
        ''' <summary>
        ''' This section's rows in the order _SalePointView.Select returns them; GetPage cuts pages
        ''' out of this array.
        ''' </summary>
        Public SalePointContent() As DataRow
        Public SalePointType As POS2SalePointView.SalePointType
        ''' <summary>
        ''' Wraps the passed row, or else the section's first OCCUPIED row, or else its first row
        ''' (see ChangeSectionPage).
        ''' </summary>
        Public SalePoint As POS2SalePoint
    End Structure
#End Region

#Region "Declarations"
    Private _MachineID As String
    ''' <summary>
    ''' Non-deleted tblSection rows plus the MyOrder column added in LoadSalePoints; MyOrder stays
    ''' null for empty or blocked sections.
    ''' </summary>
    Private _Sections As DataTable
    ''' <summary>
    ''' Session rows owned by this machine or by no machine (empty, '0' or null), minus the rows of
    ''' blocked sections.
    ''' </summary>
    Private _SalePointView As DataTable
    ''' <summary>
    ''' Number of sections that received a MyOrder; GetPage wraps section navigation within 1..this
    ''' value.
    ''' </summary>
    Private _ActiveSectionCount As Short = Nothing
    Dim _SectionAutoID As String = Nothing
    ''' <summary>
    ''' Sale points per page. Only the paging constructor sets it; the one-argument constructor
    ''' leaves it 0.
    ''' </summary>
    Private _PageSize As Short
    Private _SalePointCount As Short = Nothing
    ''' <summary>
    ''' Page count over all sale points in the view; the per-section count is
    ''' SectionStatus.SectionPageCount.
    ''' </summary>
    Private _PageCount As Short = Nothing
    Private _CurrentSectionStatus As SectionStatus
#End Region

    Public ReadOnly Property GetCurrentSectionStatus() As SectionStatus
        Get
            Return _CurrentSectionStatus
        End Get
    End Property


    Public Event ShowPage(ByVal SalePointPage As DataTable)
    Public Event ChangeSection(ByVal SectionStatus As SectionStatus)

#Region "Get Proerties"

    Public ReadOnly Property SalePointCount() As Integer
        Get
            Return _SalePointCount
        End Get
    End Property

    Public ReadOnly Property PageCount() As Integer
        Get
            Return _PageCount
        End Get
    End Property

    Public ReadOnly Property PageSize() As Integer
        Get
            Return _PageSize
        End Get
    End Property

    Public ReadOnly Property GetSections() As DataTable
        Get
            Return _Sections
        End Get
    End Property


    ''' <summary>
    ''' Default property, so instance(id) gives the section title; it returns Nothing when no
    ''' section has that SectionAutoID.
    ''' </summary>
    Default Public ReadOnly Property GetSectionTitle(ByVal SectionAutoID As String) As String
        Get
            Dim drSections() As DataRow
            Dim _SectionTitle As String = Nothing
            drSections = _Sections.Select("SectionAutoID='" & SectionAutoID & "'")
            If drSections.Length > 0 Then
                _SectionTitle = drSections(0)("SectionTitle").ToString
            End If
            Return _SectionTitle
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Stores only the machine ID and loads nothing, so _Sections and _SalePointView stay unset.
    ''' Members that only query the database, such as AllowCreateSession, CreateSession and
    ''' IsSalePointRunningOnOtherCounter, do not need them.
    ''' </summary>
    Public Sub New(ByVal MachineID As String)
        _MachineID = MachineID
    End Sub

    Public Sub New(ByVal PageSize As Integer, ByVal MachineID As String, ByVal SectionAutoID As String)
        Try
            _PageSize = PageSize
            _MachineID = MachineID
            ' Counts the sessions this machine can use: its own plus rows whose MachineID is '0',
            ' empty or null. The IIF wrapper turns a null count into 0.
            _MySql = "SELECT IIF(IsNull(COUNT(*)),0,COUNT(*)) AS SessionCount FROM tblSession WHERE (MachineID='" & SqlText(_MachineID) & "' OR MachineID='0' OR MachineID='' OR MachineID IS NULL) "
            Dim dt As DataTable = DB.ExecuteQuery(_MySql)
            ' Seeds sessions only when none are visible, passing False so rows owned by other
            ' machines are kept.
            If dt.Rows(0)("SessionCount") = 0 Then
                CreateSession(False)
            End If
            _SectionAutoID = SectionAutoID
            LoadSalePoints()
        Catch ex As Exception
            ' Errors go to ShowError and are swallowed, so the object may be left partly loaded.
            ShowError(Err)
        End Try
    End Sub

    Private Sub LoadSalePoints()
        ' Deletes this machine's FREE rows with DefaultSection=0, which are the points
        ' AddSalePoint created. Seeded rows carry DefaultSection=1 and survive, so each reload
        ' drops added points that are still free.
        Me._MySql = "DELETE FROM tblSession WHERE DefaultSection=0 AND SalePointStatusID=" & SalePointStatus.FREE & " AND MachineID='" & SqlText(_MachineID) & "'"
        DB.Execute(_MySql)
        ' The SerialNumber order sets the sequence that paging and GetPageNumber count through.
        Me._MySql = "SELECT * FROM tblSession WHERE (MachineID='" & SqlText(_MachineID) & "' OR MachineID='0' OR MachineID='' OR MachineID IS NULL) AND SectionAutoID='" & SqlText(_SectionAutoID) & "' ORDER BY SerialNumber"
        _SalePointView = DB.ExecuteQuery(_MySql)
        _SalePointCount = _SalePointView.Rows.Count
        ' Ceiling division; for example, 25 rows with PageSize 10 gives 3 pages.
        _PageCount = GetPageCount(_SalePointCount, _PageSize)
        _MySql = "SELECT SalePointTitles,SectionAutoID,SectionTitle,SectionTypeID,SectionOrder,SectionCharacter,PriceListID,BlockSection FROM tblSection WHERE IsDeleted=0 ORDER BY SectionOrder"
        _Sections = DB.ExecuteQuery(_MySql)
        ' Runs after both tables are loaded but before rows of blocked sections are removed, so
        ' occupied points in blocked sections are also checked against open invoices.
        FreeSalePoints()

        ' MyOrder gives consecutive numbers to the shown sections, which ChangeSectionPage looks
        ' up with Select("MyOrder=n").
        _Sections.Columns.Add("MyOrder", Type.GetType("System.Int16"))
        Dim SectionOrder As Short = 1
        _ActiveSectionCount = 0
        ' Example: sections A (3 points), B (none), C (blocked, 2 points) and D (2 points) give
        ' A=1 and D=2, with _ActiveSectionCount=2. B and C keep a null MyOrder, so navigation
        ' never reaches them.
        For Each drDataRow As DataRow In _Sections.Rows
            Dim drSalePoints() As DataRow = _SalePointView.Select("SectionAutoID='" & drDataRow("SectionAutoID").ToString & "'")
            If drSalePoints.Length = 0 Then
                Continue For
            End If
            ' Blocked sections are dropped from memory only; their tblSession rows stay.
            ' drSalePoints is a separate array, so removing rows from the table inside this loop
            ' does not disturb it.
            If drDataRow("BlockSection") Then
                For Each drSalePoint As DataRow In drSalePoints
                    _SalePointView.Rows.Remove(drSalePoint)
                Next
                Continue For
            End If
            drDataRow("MyOrder") = SectionOrder
            SectionOrder = SectionOrder + 1
            _ActiveSectionCount = _ActiveSectionCount + 1
        Next


        ' Shows the first active section. ChangeSectionPage raises ChangeSection but not ShowPage.
        ' The two following assignments set page and order to 1 even when no section matched and
        ' ChangeSectionPage returned early.
        Me.ChangeSectionPage(1, 1)
        _CurrentSectionStatus.SectionPageNumber = 1
        _CurrentSectionStatus.SectionOrder = 1
    End Sub

    ''' <summary>
    ''' Returns an untyped value that callers store as Short. Examples: 25/10 = 2.5, Int gives 2,
    ''' and the fractional remainder adds 1 for 3; 20/10 gives exactly 2. With PageSize 0 the
    ''' quotient is not finite, the conversion fails into the Catch, and 0 is returned after
    ''' ShowError.
    ''' </summary>
    Private Function GetPageCount(ByVal Rows As Integer, ByVal PageSize As Short)
        Dim _GetCount As Integer = 0
        Try
            Dim _PageCount As Double = 0
            _PageCount = Rows / PageSize
            _GetCount = Int(_PageCount)
            If _PageCount > Int(_PageCount) Then
                _GetCount = _GetCount + 1
            End If

        Catch ex As Exception
            ShowError(Err)
        End Try
        Return _GetCount
    End Function

    ''' <summary>
    ''' Returns True only when every tblSession row, on any machine, is FREE. CreateSession with its
    ''' default argument deletes all sessions, and this reports whether any of them is in use.
    ''' </summary>
    Public Function AllowCreateSession() As Boolean
        _MySql = "SELECT IIF(IsNull(COUNT(*)),0,COUNT(*)) AS ActiveSessionCount FROM tblSession WHERE SalePointStatusID<>" & SalePointStatus.FREE & ""
        Dim dt As DataTable = DB.ExecuteQuery(_MySql)
        ' An empty result set is also treated as not allowed.
        If dt.Rows.Count = 0 Then
            Return False
        End If
        If Val(dt.Rows(0)("ActiveSessionCount").ToString) > 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds one batch of INSERT statements, each starting with ';', and runs it in a single call.
    ''' Home-delivery and take-away sections get one dynamic point titled SectionCharacter &amp;
    ''' "1". Every other section gets one fixed point per comma-separated title. All new rows are
    ''' FREE, have DefaultSection=1 and share one timestamp.
    ''' </summary>
    Public Function CreateSession(Optional ByVal RemoveExistingSessions As Boolean = True) As Boolean
        Try
            _MySql = Nothing
            ' The default True deletes every session for every machine before seeding.
            If RemoveExistingSessions = True Then
                _MySql = "DELETE FROM tblSession"
                DB.Execute(_MySql)
            End If

            ' BlockSection is not read here, so blocked sections are seeded too; LoadSalePoints
            ' hides them later.
            _MySql = "SELECT SalePointTitles,SectionAutoID,SectionTitle,SectionTypeID,SectionOrder,SectionCharacter FROM tblSection WHERE IsDeleted=0 ORDER BY SectionOrder"
            Dim dt As DataTable = DB.ExecuteQuery(_MySql)
            Dim oSqlString As System.Text.StringBuilder = New System.Text.StringBuilder
            Dim dtDatetTime As Date = DB.GetDateTime

            Dim MyDefaultSalePointTiitle As String = Nothing
            For Each drSectionRows As DataRow In dt.Select("", "SectionOrder")
                Dim _SectionTypeID As Object = drSectionRows("SectionTypeID")
                If _SectionTypeID = AppEnums.SectionType.HOME_DELIVERY Or _SectionTypeID = AppEnums.SectionType.TAKE_AWAY Then 'CREATE THE DEFAULT SALE POINT
                    MyDefaultSalePointTiitle = (drSectionRows("SectionCharacter").ToString & "1").Trim
                    _MySql = ";INSERT INTO [tblSession](SessionAutoID,MachineID,SessionDateTime,SectionAutoID,UserAutoID,SalePointTitle,SalePointAlias,IsLocked,SalePointStatusID,InvoiceTagAutoID," &
                    "GuestName,GuestCount,GuestReferenceAutoID,SalePointTypeID,DiscountValue,DiscountTypeID,SalePersonAutoID,DefaultSection) " &
                    "VALUES('" & System.Guid.NewGuid.ToString & "','" & SqlText(_MachineID) & "','" & Format(dtDatetTime, "dd-MMM-yyyy HH:mm:ss") & "','" & SqlText(drSectionRows("SectionAutoID")) & "','','" & SqlText(MyDefaultSalePointTiitle) &
                    "','" & SqlText(MyDefaultSalePointTiitle) & "',0," & SalePointStatus.FREE & ",'','',1,'',"
                    _MySql = _MySql & SalePointType.DYNAMICE_SALE_POINT & ",0," & AppEnums.PrecentageAmountModeID.PERCENTAGE & ",'',1)"
                    oSqlString.Append(_MySql)
                Else
                    ' Example: titles "1,2,,3" with character "A" give A1, A2 and A3; the empty
                    ' item fails the Nothing test, because VB compares "" equal to Nothing.
                    For Each _SalePointTiitle As String In drSectionRows("SalePointTitles").ToString.Split(",")
                        If _SalePointTiitle.ToString <> Nothing Then
                            MyDefaultSalePointTiitle = (drSectionRows("SectionCharacter").ToString & _SalePointTiitle).Trim
                            _MySql = ";INSERT INTO [tblSession](SessionAutoID,MachineID,SessionDateTime,SectionAutoID,UserAutoID,SalePointTitle,SalePointAlias,IsLocked,SalePointStatusID,InvoiceTagAutoID," &
                            "GuestName,GuestCount,GuestReferenceAutoID,SalePointTypeID,DiscountValue,DiscountTypeID,SalePersonAutoID,DefaultSection) " &
                            "VALUES('" & System.Guid.NewGuid.ToString & "','" & SqlText(_MachineID) & "','" & Format(dtDatetTime, "dd-MMM-yyyy HH:mm:ss") & "','" & SqlText(drSectionRows("SectionAutoID"))
                            _MySql = _MySql & "','','" & SqlText(MyDefaultSalePointTiitle) & "','" & SqlText(MyDefaultSalePointTiitle) & "',0," & SalePointStatus.FREE & ",'','',1,'',"
                            _MySql = _MySql & SalePointType.FIXED_SALE_POINT & ",0," & AppEnums.PrecentageAmountModeID.PERCENTAGE & ",'',1)"
                            oSqlString.Append(_MySql)
                        End If
                    Next
                End If
            Next
            _MySql = Nothing
            _MySql = oSqlString.ToString

            ' An empty builder yields "", which equals Nothing, so nothing runs when no sections
            ' exist. Otherwise Remove(0, 1) strips the leading ';' of the first statement.
            If _MySql <> Nothing Then
                _MySql = _MySql.Remove(0, 1)
                DB.Execute(_MySql)
            End If
            ' Called after seeding; its body is empty.
            RefreshRoomServiceSalePoints()
        Catch ex As Exception
            ShowError(Err)
            Return False
        End Try
        Return True
    End Function


    Public Sub RefreshRoomServiceSalePoints()

    End Sub

    ''' <summary>
    ''' Counts in-memory rows that are OCCUPIED, RESERVED or EDITED, optionally within one section;
    ''' FREE and BLOCK rows are not counted. After an error, ShowError runs and the function ends
    ''' without Return, giving 0.
    ''' </summary>
    Public Function GetActiveSalePointCount(Optional ByVal SectionAutoID As String = Nothing) As Integer
        Dim _Total As Short = Nothing
        Try

            ' Nothing and "" both take the all-sections branch, because VB string equality treats
            ' them alike.
            If SectionAutoID = Nothing Then
                _Total = Val(_SalePointView.Compute("COUNT(SalePointStatusID)", "SalePointStatusID=" & SalePointStatus.OCCUPIED & " OR SalePointStatusID=" & SalePointStatus.RESERVED & " OR SalePointStatusID=" & SalePointStatus.EDITED & "").ToString)
            Else
                _Total = Val(_SalePointView.Compute("COUNT(SalePointStatusID)", "(SalePointStatusID=" & SalePointStatus.OCCUPIED & " OR SalePointStatusID=" & SalePointStatus.RESERVED & " OR SalePointStatusID=" & SalePointStatus.EDITED & ") AND SectionAutoID='" & SectionAutoID & "'").ToString)
            End If
            Return _Total
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Function

    ''' <summary>
    ''' Exits silently when the session is not in the view or its section is not in _Sections.
    ''' Otherwise it records the row's page and section order so the SAME_PAGE refresh lands on it.
    ''' </summary>
    Public Sub SelectSalePoint(ByVal SessionAutoID As String)
        Try
            Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID='" & SessionAutoID & "'")
            If drSessionRow.Length = 0 Then
                Exit Sub
            End If
            Dim drSection() As DataRow = _Sections.Select("SectionAutoID='" & drSessionRow(0)("SectionAutoID") & "'")
            If drSection.Length = 0 Then
                Exit Sub
            End If
            Dim PageNumber As Short = Me.GetPageNumber(drSection(0)("SectionAutoID"), SessionAutoID)
            _CurrentSectionStatus.SectionPageNumber = Me.GetPageNumber(drSection(0)("SectionAutoID"), SessionAutoID)
            ' Every row left in the view belongs to a section that LoadSalePoints gave a MyOrder,
            ' or was added to the current numbered section, so this value is set.
            _CurrentSectionStatus.SectionOrder = drSection(0)("MyOrder")
            ' SAME_PAGE with the row makes it the section's SalePoint in ChangeSection, and
            ' ShowPage then shows the page that holds it.
            GetPage(PageType.SAME_PAGE, drSessionRow(0))
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the section's rows, using a countdown of PageSize per page, until it meets the
    ''' session. Example with PageSize 3 and the 7th row as target: rows 1–3 move to page 2, rows
    ''' 4–6 to page 3, and row 7 matches, so the result is 3. If no row matches, the Short default 0
    ''' is returned.
    ''' </summary>
    Private Function GetPageNumber(ByVal SectionAutoID As String, ByVal SessionAutoID As String) As Short
        Dim SessionNumber As Short = 1
        Dim PageNumber As Short
        Dim MyPageSize As Short = _PageSize
        ' Uses the same filter as ChangeSectionPage, so the page found matches the slice GetPage
        ' cuts.
        For Each drSalePoint As DataRow In _SalePointView.Select("SectionAutoID='" & SectionAutoID & "'")
            If drSalePoint("SessionAutoID") = SessionAutoID Then
                PageNumber = SessionNumber
                Exit For
            Else
                MyPageSize = MyPageSize - 1
                If MyPageSize = 0 Then 'NEW PAGE
                    MyPageSize = _PageSize
                    SessionNumber = SessionNumber + 1
                End If
            End If
        Next
        Return PageNumber
    End Function

    ''' <summary>
    ''' Queries the database directly. It is True when the session row is assigned to a real machine
    ''' other than this one; rows with MachineID empty, '0' or null do not count.
    ''' </summary>
    Public ReadOnly Property IsSalePointRunningOnOtherCounter(ByVal SessionAutoID As String) As Boolean
        Get
            Dim _Total As Short = DB.GetRowCount("tblSession", "SessionAutoID='" & SqlText(SessionAutoID) & "' AND MachineID<>'' AND MachineID<>'0' AND MachineID IS NOT NULL AND MachineID<>'" & SqlText(_MachineID) & "'")
            If _Total > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Allowed only from FREE or RESERVED. It stamps the time, marks the row OCCUPIED, takes
    ''' ownership for this machine and user, saves the row, and refreshes the page.
    ''' </summary>
    Public Sub OpenSalePoint(ByVal SessionAutoID As String)
        Try
            Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
            If drSessionRow.Length = 0 Then
                Exit Sub
            End If
            If Me.IsValideOperation(SalePointOperations.OPEN_SALE_POINT, drSessionRow(0)) = False Then
                Exit Sub
            End If

            Dim MyDatetime As Date = DB.GetDateTime
            ' Midnight clamp. Example: at 00:30 on day D, MyMaxTime is D-1 23:59:00 and MyMinTime
            ' is D 05:59:00. 00:30 lies between them, so the session is dated D-1 23:59:00. At
            ' 06:30 the time is left unchanged. The date string is converted back to Date
            ' implicitly.
            If objSetting.GlobalSetting.StopClockAtMidnight <> 0 Then 'STOP CLOCK AT MIDNIGNT
                Dim MyMaxTime As Date = Format(MyDatetime.AddDays(-1), "dd MMM yyyy") & " 23:59:00"
                Dim MyMinTime As Date = MyMaxTime.AddHours(6)
                If MyMaxTime < MyDatetime And MyDatetime < MyMinTime Then
                    MyDatetime = MyMaxTime
                End If
            End If
            drSessionRow(0)("SessionDateTime") = MyDatetime

            drSessionRow(0)("SalePointStatusID") = SalePointStatus.OCCUPIED
            drSessionRow(0)("MachineID") = _MachineID
            drSessionRow(0)("UserAutoID") = CurrentUser.UserInfoAutoID
            ' The key is unchanged here, so the WHERE clause and the row agree.
            Me.UpdateSession(drSessionRow(0), SessionAutoID)
            GetPage(PageType.SAME_PAGE, drSessionRow(0))
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Allowed from EDITED, OCCUPIED or RESERVED. A dynamic point with DefaultSection false is
    ''' deleted from both the database and the view. Any other point is reset in place.
    ''' FreeSalePoints passes AutoRefresh False so no page is shown while loading.
    ''' </summary>
    Public Sub FreeSalePoint(ByVal SessionAutoID As String, Optional ByVal AutoRefresh As Boolean = True)
        Try
            Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
            If drSessionRow.Length = 0 Then
                Exit Sub
            End If
            If Me.IsValideOperation(SalePointOperations.FREE_SALE_POINT, drSessionRow(0)) = False Then
                Exit Sub
            End If
            If drSessionRow(0)("SalePointTypeID") = SalePointType.DYNAMICE_SALE_POINT Then 'WE DELETE IT
                If Not CBool(drSessionRow(0)("DefaultSection")) Then
                    Me.RemoveSession(SessionAutoID)
                    ' Removed from memory after the database delete, so the following refresh
                    ' rebuilds the page without it.
                    _SalePointView.Rows.Remove(drSessionRow(0))
                    If AutoRefresh = True Then
                        GetPage(PageType.SAME_PAGE)
                    End If
                    Exit Sub
                End If
            End If
            Dim MyDatetime As Date = DB.GetDateTime
            ' A new key starts a fresh session. Invoices recorded under the old SessionAutoID no
            ' longer match this point in FreeSalePoints.
            drSessionRow(0)("SessionAutoID") = System.Guid.NewGuid.ToString
            drSessionRow(0)("SalePointAlias") = drSessionRow(0)("SalePointTitle").ToString
            drSessionRow(0)("SessionDateTime") = MyDatetime
            drSessionRow(0)("SalePointStatusID") = SalePointStatus.FREE
            ' Assigning Nothing stores a null cell, and SqlText turns it into an empty string in
            ' the UPDATE.
            drSessionRow(0)("InvoiceTagAutoID") = Nothing
            drSessionRow(0)("DiscountValue") = 0
            drSessionRow(0)("DiscountTypeID") = AppEnums.PrecentageAmountModeID.PERCENTAGE
            drSessionRow(0)("GuestName") = Nothing
            drSessionRow(0)("GuestCount") = 1
            drSessionRow(0)("GuestReferenceAutoID") = Nothing
            ' Passes the old SessionAutoID so the WHERE clause finds the database row, while the
            ' SET clause writes the new key.
            Me.UpdateSession(drSessionRow(0), SessionAutoID)
            If AutoRefresh = True Then
                GetPage(PageType.SAME_PAGE, drSessionRow(0))
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub


    Public Sub AddSalePoint()
        Dim SessionAutoID As String = System.Guid.NewGuid.ToString
        Try
            ' Parsed as (type = DYNAMICE_SALE_POINT) = False, so only dynamic sections accept new
            ' points. The type comes from the section's first row, as set in ChangeSectionPage.
            If _CurrentSectionStatus.SalePointType = SalePointType.DYNAMICE_SALE_POINT = False Then
                Exit Sub
            End If


            Dim _MyDateTime As Date = DB.GetDateTime
            ' The new row is FREE with DefaultSection 0, so a later LoadSalePoints deletes it if
            ' it is still free. It is added to the view first, then inserted, and SelectSalePoint
            ' then shows and selects it.
            Dim drNewRow As DataRow = _SalePointView.NewRow
            With drNewRow
                ' Example: existing titles B1, B2 and B7 give B8 (see GetSalePointTitle).
                .Item("SalePointTitle") = GetSalePointTitle(_CurrentSectionStatus.SectionContent)
                .Item("SalePointAlias") = .Item("SalePointTitle")
                .Item("SalePointTypeID") = _CurrentSectionStatus.SalePointType
                .Item("SectionAutoID") = _CurrentSectionStatus.SectionAutoID
                .Item("SessionAutoID") = SessionAutoID
                .Item("SessionDateTime") = _MyDateTime
                .Item("SalePointStatusID") = SalePointStatus.FREE
                .Item("InvoiceTagAutoID") = Nothing
                .Item("GuestName") = Nothing
                .Item("GuestCount") = 1
                .Item("GuestReferenceAutoID") = Nothing
                .Item("MachineID") = _MachineID
                .Item("UserAutoID") = CurrentUser.UserInfoAutoID
                .Item("DiscountValue") = 0
                .Item("DiscountTypeID") = AppEnums.PrecentageAmountModeID.PERCENTAGE
                .Item("DiscountValue") = 0
                .Item("DefaultSection") = 0
                .Item("IsLocked") = 0
            End With
            _SalePointView.Rows.Add(drNewRow)
            Me.AddSession(drNewRow)
            SelectSalePoint(SessionAutoID)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Only a FREE point that is not room service can be reserved. The row gets a new
    ''' SessionAutoID, which is returned; Nothing is returned when the row is missing, the check
    ''' fails or an error occurs.
    ''' </summary>
    Public Function ReserveSalePoint(ByVal SessionAutoID As String, ByVal GuestName As String, ByVal GuestCount As String, ByVal GuestReferenceAutoID As String, ByVal SalePointAlias As String) As String
        Dim _NewSessionId As String = System.Guid.NewGuid.ToString
        Try
            Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
            If drSessionRow.Length = 0 Then
                Return Nothing
            End If
            If Me.IsValideOperation(SalePointOperations.RSERVE_SALE_POINT, drSessionRow(0)) = False Then
                Return Nothing
            End If
            Dim MyDatetime As Date = DB.GetDateTime
            drSessionRow(0)("SessionAutoID") = _NewSessionId
            drSessionRow(0)("SessionDateTime") = MyDatetime
            drSessionRow(0)("SalePointAlias") = SalePointAlias
            drSessionRow(0)("SalePointStatusID") = SalePointStatus.RESERVED
            drSessionRow(0)("GuestName") = GuestName
            drSessionRow(0)("GuestCount") = GuestCount
            drSessionRow(0)("GuestReferenceAutoID") = GuestReferenceAutoID
            drSessionRow(0)("UserAutoID") = CurrentUser.UserInfoAutoID
            ' The old key goes into the WHERE clause, matching the database row before it takes
            ' the new key.
            Me.UpdateSession(drSessionRow(0), SessionAutoID)
            GetPage(PageType.SAME_PAGE, drSessionRow(0))
        Catch ex As Exception
            ShowError(Err)
            Return Nothing
        End Try
        Return _NewSessionId
    End Function

    Public Enum BlockStatus
        BLOCK
        UNBLOCK
    End Enum
    ''' <summary>
    ''' Both directions are allowed from FREE or BLOCK. BLOCK sets status BLOCK and UNBLOCK sets
    ''' FREE, so blocking a blocked point or unblocking a free point leaves it unchanged.
    ''' </summary>
    Public Function BlockUnblockSalePoint(ByVal SessionAutoID As String, ByVal BlockStatus As BlockStatus) As Boolean
        Try
            Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
            If drSessionRow.Length = 0 Then
                Return False
            End If
            If Me.IsValideOperation(SalePointOperations.BLOCK_UNBLOCK_SALE_POINT, drSessionRow(0)) = False Then
                Return False
            End If
            If BlockStatus = POS2SalePointView.BlockStatus.BLOCK Then
                drSessionRow(0)("SalePointStatusID") = SalePointStatus.BLOCK
            Else
                drSessionRow(0)("SalePointStatusID") = SalePointStatus.FREE
            End If
            UpdateSession(drSessionRow(0), SessionAutoID)
            GetPage(PageType.SAME_PAGE, drSessionRow(0))
        Catch ex As Exception
            ShowError(Err)
            Return False
        End Try
        Return True
    End Function

    Public Enum LockStatus
        LOCK
        UNLOCK
    End Enum

    ''' <summary>
    ''' Allowed only on FREE points and sets IsLocked to 1 or 0. This method raises no ShowPage and
    ''' has no Try, so database exceptions reach the caller.
    ''' </summary>
    Public Function LockUnlockSalePoint(ByVal SessionAutoID As String, ByVal LockeStatus As LockStatus) As Boolean
        Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSessionRow.Length = 0 Then
            Return False
        End If
        If Me.IsValideOperation(SalePointOperations.LOCK_UNLOCK_SALE_POINT, drSessionRow(0)) = False Then
            Return False
        End If
        If LockeStatus = POS2SalePointView.LockStatus.LOCK Then
            drSessionRow(0)("IsLocked") = 1
        Else
            drSessionRow(0)("IsLocked") = 0
        End If
        Me.UpdateSession(drSessionRow(0), SessionAutoID)
        Return True
    End Function

    ''' <summary>
    ''' Values above 100 are ignored, and the type is always percentage. The check runs before
    ''' IsValideOperation, so such calls exit even on a point that would qualify.
    ''' </summary>
    Public Sub SetDiscount(ByVal SessionAutoID As String, ByVal DiscountValue As Double)
        Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSessionRow.Length = 0 Then
            Exit Sub
        End If
        If DiscountValue > 100 Then
            Exit Sub
        End If
        If Me.IsValideOperation(SalePointOperations.SET_DISCOUNT, drSessionRow(0)) = False Then
            Exit Sub
        End If
        drSessionRow(0)("DiscountValue") = DiscountValue
        drSessionRow(0)("DiscountTypeID") = AppEnums.PrecentageAmountModeID.PERCENTAGE
        Me.UpdateSession(drSessionRow(0), SessionAutoID)
        GetPage(PageType.SAME_PAGE, drSessionRow(0))
    End Sub

    ''' <summary>
    ''' Reuses the SET_DISCOUNT rule, which permits FREE, EDITED, OCCUPIED and RESERVED points.
    ''' </summary>
    Public Sub SetGuestDetails(ByVal SessionAutoID As String, ByVal GuestName As String, ByVal GuestReferenceAutoID As String, ByVal GuestCount As Short)
        Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSessionRow.Length = 0 Then
            Exit Sub
        End If
        If Me.IsValideOperation(SalePointOperations.SET_DISCOUNT, drSessionRow(0)) = False Then
            Exit Sub
        End If
        drSessionRow(0)("GuestName") = GuestName
        drSessionRow(0)("GuestReferenceAutoID") = GuestReferenceAutoID
        drSessionRow(0)("GuestCount") = GuestCount
        Me.UpdateSession(drSessionRow(0), SessionAutoID)
        GetPage(PageType.SAME_PAGE, drSessionRow(0))
    End Sub

    Public Sub SetSalePerson(ByVal SessionAutoID As String, ByVal SalePersonAutoID As String)
        Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSessionRow.Length = 0 Then
            Exit Sub
        End If
        If Me.IsValideOperation(SalePointOperations.SET_SALE_PERSON, drSessionRow(0)) = False Then
            Exit Sub
        End If
        drSessionRow(0)("SalePersonAutoID") = SalePersonAutoID
        Me.UpdateSession(drSessionRow(0), SessionAutoID)
        GetPage(PageType.SAME_PAGE, drSessionRow(0))
    End Sub

    Public Sub SetSalePointTitle(ByVal SessionAutoID As String, ByVal SalePointAlias As String)
        Dim drSessionRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSessionRow.Length = 0 Then
            Exit Sub
        End If
        If Me.IsValideOperation(SalePointOperations.SET_SALE_POINT_TITLE, drSessionRow(0)) = False Then
            Exit Sub
        End If
        drSessionRow(0)("SalePointAlias") = SalePointAlias
        Me.UpdateSession(drSessionRow(0), SessionAutoID)
        Me.GetPage(PageType.SAME_PAGE, drSessionRow(0))
    End Sub

    ''' <summary>
    ''' Any status not listed for an operation, such as BLOCK for a discount, and the ADD_SALE_POINT
    ''' key both fall through to False. Comparisons are late-bound on the cell values.
    ''' </summary>
    Private Function IsValideOperation(ByVal SalePointOperation As SalePointOperations, ByVal drDataRow As DataRow) As Boolean
        Select Case SalePointOperation
            Case SalePointOperations.OPEN_SALE_POINT
                If drDataRow("SalePointStatusID") = SalePointStatus.FREE Then
                    Return True
                ElseIf drDataRow("SalePointStatusID") = SalePointStatus.RESERVED Then
                    Return True
                End If
            Case SalePointOperations.FREE_SALE_POINT
                If drDataRow("SalePointStatusID") = SalePointStatus.EDITED Then
                    Return True
                ElseIf drDataRow("SalePointStatusID") = SalePointStatus.OCCUPIED Then
                    Return True
                ElseIf drDataRow("SalePointStatusID") = SalePointStatus.RESERVED Then
                    Return True
                End If
            Case SalePointOperations.ADD_SALE_POINT 'This should never happen as this operation is never checked
            Case SalePointOperations.RSERVE_SALE_POINT
                ' Room-service points are rejected before the status is checked, so they can never
                ' be reserved.
                If drDataRow("SalePointTypeID") = SalePointType.ROOM_SERVICE Then
                    Return False
                ElseIf drDataRow("SalePointStatusID") = SalePointStatus.FREE Then
                    Return True
                End If
            Case SalePointOperations.BLOCK_UNBLOCK_SALE_POINT
                If drDataRow("SalePointStatusID") = SalePointStatus.FREE Then
                    Return True
                ElseIf drDataRow("SalePointStatusID") = SalePointStatus.BLOCK Then
                    Return True
                End If
            Case SalePointOperations.LOCK_UNLOCK_SALE_POINT
                If drDataRow("SalePointStatusID") = SalePointStatus.FREE Then
                    Return True
                End If
            Case SalePointOperations.SET_DISCOUNT, SalePointOperations.SET_SALE_PERSON, SalePointOperations.SET_SALE_POINT_TITLE
                If drDataRow("SalePointStatusID") = SalePointStatus.FREE Then
                    Return True
                ElseIf drDataRow("SalePointStatusID") = SalePointStatus.EDITED Then
                    Return True
                ElseIf drDataRow("SalePointStatusID") = SalePointStatus.OCCUPIED Then
                    Return True
                ElseIf drDataRow("SalePointStatusID") = SalePointStatus.RESERVED Then
                    Return True
                End If
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Passes Nothing to POS2SalePoint when no row matches, so callers always receive an object.
    ''' </summary>
    Public Function GetSalePoint(ByVal SessionAutoID As String) As POS2SalePoint
        Dim drSalePoint() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        Dim _POS2SalePoint As POS2SalePoint = Nothing
        If drSalePoint.Length = 0 Then
            _POS2SalePoint = New POS2SalePoint(Nothing)
        Else
            _POS2SalePoint = New POS2SalePoint(drSalePoint(0))
        End If
        Return _POS2SalePoint
    End Function

    ''' <summary>
    ''' Strips SectionCharacter from each title in the section, reads the leading number with Val,
    ''' and adds 1 to the maximum. MyMax starts at 1. Examples with character "B": B1, B2 and B7
    ''' give B8; an empty section gives B2; a non-numeric title counts as 0.
    ''' </summary>
    Private Function GetSalePointTitle(ByVal SectonRow As DataRow) As String
        Dim SalePointNumber As String = Nothing
        Dim SalePointTitle As String
        Dim MyMax As Short = 1
        Dim SectionSessions() As DataRow = _SalePointView.Select("SectionAutoID='" & SectonRow("SectionAutoID") & "'")
        For Each Session As DataRow In SectionSessions
            SalePointTitle = Session("SalePointTitle")
            SalePointTitle = If(SectonRow("SectionCharacter").ToString = "", SalePointTitle, SalePointTitle.Replace(SectonRow("SectionCharacter").ToString, "")).Trim
            If MyMax < Val(SalePointTitle) Then
                MyMax = Val(SalePointTitle)
            End If
        Next
        SalePointNumber = SectonRow("SectionCharacter").ToString & CInt(MyMax + 1)
        Return SalePointNumber.Trim
    End Function

    ''' <summary>
    ''' With no argument it returns the live view table. With a section ID it returns
    ''' DB.FilterDataTable's rows for that section, sorted by SalePointTitle.
    ''' </summary>
    Public ReadOnly Property GetSalePoints(Optional ByVal SectionAutoID As String = Nothing) As DataTable
        Get
            If SectionAutoID = Nothing Then
                Return _SalePointView
            Else
                Return DB.FilterDataTable(_SalePointView, "SectionAutoID='" & SectionAutoID & "'", "SalePointTitle")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Inserts a full row with DefaultSection always 0, which marks it as an added point for
    ''' LoadSalePoints. MachineID comes from this view, not from the row.
    ''' </summary>
    Private Function AddSession(ByVal SalePointRow As DataRow) As Boolean
        _MySql = "INSERT INTO [tblSession](SessionAutoID,MachineID,SessionDateTime,SectionAutoID,UserAutoID,SalePointTitle,SalePointAlias,IsLocked,SalePointStatusID,InvoiceTagAutoID," &
       "GuestName,GuestCount,GuestReferenceAutoID,SalePointTypeID,DiscountValue,DiscountTypeID,SalePersonAutoID,DefaultSection) " &
       "VALUES('" & SqlText(SalePointRow("SessionAutoID")) & "','" & SqlText(_MachineID) & "','" &
       Format(SalePointRow("SessionDateTime"), "dd-MMM-yyyy HH:mm:ss") & "','" &
       SqlText(SalePointRow("SectionAutoID")) & "','" &
       SqlText(SalePointRow("UserAutoID")) & "','" &
       SqlText(SalePointRow("SalePointTitle")) & "','" &
       SqlText(SalePointRow("SalePointAlias")) & "'," &
       SalePointRow("IsLocked") & "," &
       SalePointRow("SalePointStatusID") & ",'" &
       SqlText(SalePointRow("InvoiceTagAutoID")) & "','" &
       SqlText(SalePointRow("GuestName")) & "'," &
       SalePointRow("GuestCount") & ",'" &
       SqlText(SalePointRow("GuestReferenceAutoID")) & "'," &
       SalePointRow("SalePointTypeID") & "," &
       SalePointRow("DiscountValue") & "," &
       SalePointRow("DiscountTypeID") & ",'" &
       SqlText(SalePointRow("SalePersonAutoID")) & "',0)"
        DB.Execute(_MySql)
        Return True
    End Function

    ''' <summary>
    ''' Rewrites every column except DefaultSection, matched by the SessionAutoID argument, which
    ''' can differ from the row's new key. Title, alias and guest name replace apostrophes with ´
    ''' instead of doubling them, so stored text can differ from memory. DiscountValue uses
    ''' invariant culture, so its decimal separator is a point.
    ''' </summary>
    Private Function UpdateSession(ByVal SalePointRow As DataRow, ByVal SessionAutoID As String) As Boolean
        Dim MySalePointTitle As String = SalePointRow("SalePointTitle").ToString.Replace("'", "´")
        Dim MySalePointAlias As String = SalePointRow("SalePointAlias").ToString.Replace("'", "´")
        Dim MyGeustName As String = Nothing
        If SalePointRow("GuestName").ToString <> Nothing Then
            MyGeustName = SalePointRow("GuestName").ToString.Replace("'", "´")
        End If
        _MySql = "UPDATE [tblSession] SET SessionAutoID='" & SqlText(SalePointRow("SessionAutoID")) &
        "',MachineID='" & SqlText(SalePointRow("MachineID")) &
        "',SessionDateTime='" & Format(SalePointRow("SessionDateTime"), "dd-MMM-yyyy HH:mm:ss") &
        "',SectionAutoID='" & SqlText(SalePointRow("SectionAutoID")) &
        "',UserAutoID='" & SqlText(SalePointRow("UserAutoID")) &
       "',SalePointTitle='" & MySalePointTitle &
       "',SalePointAlias='" & MySalePointAlias &
        "',IsLocked=" & SalePointRow("IsLocked") &
        ",SalePointStatusID=" & SalePointRow("SalePointStatusID") &
       ",InvoiceTagAutoID='" & SqlText(SalePointRow("InvoiceTagAutoID")) &
       "',GuestName='" & MyGeustName &
        "',GuestCount=" & SalePointRow("GuestCount") &
        ",GuestReferenceAutoID='" & SqlText(SalePointRow("GuestReferenceAutoID")) &
        "',SalePointTypeID='" & SqlText(SalePointRow("SalePointTypeID")) &
        "',DiscountValue=" & Convert.ToString(SalePointRow("DiscountValue"), System.Globalization.CultureInfo.InvariantCulture) &
        ",DiscountTypeID=" & SalePointRow("DiscountTypeID") &
        ",SalePersonAutoID='" & SqlText(SalePointRow("SalePersonAutoID")) &
        "' WHERE SessionAutoID = '" & SqlText(SessionAutoID) & "'"
        DB.Execute(_MySql)


        Return True
    End Function

    ''' <summary>
    ''' Deletes one database row; callers remove the in-memory row themselves.
    ''' </summary>
    Private Function RemoveSession(ByVal SessionAutoID As String) As Boolean

        _MySql = "DELETE FROM tblSession WHERE SessionAutoID = '" & SqlText(SessionAutoID) & "'"
        DB.Execute(_MySql)
        Return True
    End Function

    ''' <summary>
    ''' Doubles single quotes for SQL literals. Nothing and null cells become "", because
    ''' Convert.ToString returns an empty string for them.
    ''' </summary>
    Private Shared Function SqlText(ByVal Value As Object) As String
        Return Convert.ToString(Value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Reruns the full load: deletes free added points, re-reads both tables, frees orphaned
    ''' occupied points, and returns to section 1, page 1.
    ''' </summary>
    Public Function Refresh() As Boolean
        LoadSalePoints()
        Return True
    End Function

    ''' <summary>
    ''' Selects the section whose MyOrder matches and does nothing if none does. It reads index 0 of
    ''' the section's rows, and LoadSalePoints only numbers sections that have at least one row.
    ''' ShowLastPage overrides PageNumber with the section's page count.
    ''' </summary>
    Private Sub ChangeSectionPage(ByVal MyOrder As Short, Optional ByVal PageNumber As Short = 1, Optional ByVal SessionRow As DataRow = Nothing, Optional ByVal ShowLastPage As Boolean = False)

        Try
            Dim drSectionRow() As DataRow = _Sections.Select("MyOrder=" & MyOrder & "")
            If drSectionRow.Length = 0 Then
                Exit Sub
            End If
            Dim drSectionSalePoints() As DataRow = _SalePointView.Select("SectionAutoID='" & drSectionRow(0)("SectionAutoID").ToString & "'")
            _CurrentSectionStatus.SalePointContent = drSectionSalePoints
            _CurrentSectionStatus.SectionOrder = MyOrder
            _CurrentSectionStatus.SectionPageCount = GetPageCount(drSectionSalePoints.Length, _PageSize)
            If ShowLastPage = True Then
                _CurrentSectionStatus.SectionPageNumber = _CurrentSectionStatus.SectionPageCount
            Else
                _CurrentSectionStatus.SectionPageNumber = PageNumber
            End If

            _CurrentSectionStatus.SectionAutoID = drSectionSalePoints(0)("SectionAutoID")
            ' Uses the default GetSectionTitle property.
            _CurrentSectionStatus.SectionTitle = Me.GetSectionTitle(drSectionSalePoints(0)("SectionAutoID"))
            _CurrentSectionStatus.SalePointType = drSectionSalePoints(0)("SalePointTypeID")
            _CurrentSectionStatus.SectionContent = drSectionRow(0)
            _CurrentSectionStatus.SectionDefaultPriceListID = drSectionRow(0)("PriceListID")
            _CurrentSectionStatus.SectionType = drSectionRow(0)("SectionTypeID")

            ' Row for SalePoint: the passed SessionRow, otherwise the first OCCUPIED row,
            ' otherwise the section's first row.
            Dim drDataRow As DataRow = drSectionSalePoints(0)
            If SessionRow Is Nothing Then
                Dim drSessionPerSale() As DataRow = _SalePointView.Select("SectionAutoID='" & drSectionSalePoints(0)("SectionAutoID") & "' AND SalePointStatusID=" & SalePointStatus.OCCUPIED & "")
                If drSessionPerSale.Length > 0 Then
                    drDataRow = drSessionPerSale(0)
                End If
            Else
                drDataRow = SessionRow
            End If

            Dim _SalePoint As POS2SalePoint
            _SalePoint = New POS2SalePoint(drDataRow)
            _CurrentSectionStatus.SalePoint = _SalePoint
            ' Raised on every call with a copy of the structure, including page changes within the
            ' same section.
            RaiseEvent ChangeSection(_CurrentSectionStatus)
        Catch ex As Exception
            ShowError(Err)
        End Try

    End Sub

    Public Enum PageType
        PREVIOUS_PAGE
        NEXT_PAGE
        SAME_PAGE
    End Enum

    ''' <summary>
    ''' NEXT_PAGE moves on one page and, past the last page, goes to page 1 of the next section,
    ''' wrapping to section 1. PREVIOUS_PAGE moves back and, below page 1, goes to the last page of
    ''' the previous section, wrapping to the last section. Example: section 2 at page 1 with
    ''' PREVIOUS gives page 0, so section 1 opens on its last page. Within a section,
    ''' SalePointContent keeps its earlier snapshot.
    ''' </summary>
    Public Sub GetPage(ByVal PageType As PageType, Optional ByVal SelectedSalePointRow As DataRow = Nothing)
        Dim MyPage As New DataTable
        Try
            Dim MyOrder As Short = _CurrentSectionStatus.SectionOrder
            Select Case PageType
                Case PageType.NEXT_PAGE
                    _CurrentSectionStatus.SectionPageNumber = _CurrentSectionStatus.SectionPageNumber + 1
                    MyOrder = MyOrder + 1
                    If _CurrentSectionStatus.SectionPageNumber > _CurrentSectionStatus.SectionPageCount Or _CurrentSectionStatus.SectionPageNumber < 1 Then
                        If MyOrder > Me._ActiveSectionCount Then
                            MyOrder = 1
                        End If
                        If MyOrder < 1 Then
                            MyOrder = Me._ActiveSectionCount
                        End If
                        ChangeSectionPage(MyOrder, 1)
                    End If
                Case PageType.PREVIOUS_PAGE
                    _CurrentSectionStatus.SectionPageNumber = _CurrentSectionStatus.SectionPageNumber - 1
                    MyOrder = MyOrder - 1
                    If _CurrentSectionStatus.SectionPageNumber > _CurrentSectionStatus.SectionPageCount Or _CurrentSectionStatus.SectionPageNumber < 1 Then
                        If MyOrder > Me._ActiveSectionCount Then
                            MyOrder = 1
                        End If
                        If MyOrder < 1 Then
                            MyOrder = Me._ActiveSectionCount
                        End If
                        ChangeSectionPage(MyOrder, 1, , True)
                    End If
                Case PageType.SAME_PAGE
                    Me.ChangeSectionPage(MyOrder, _CurrentSectionStatus.SectionPageNumber, SelectedSalePointRow)
            End Select
            MyPage = _SalePointView.Clone
            ' Zero-based index of the page's first row; for example, PageSize 4 and page 3 give 8.
            Dim _StartSessionNumber As Integer = (_CurrentSectionStatus.SectionPageNumber - 1) * _PageSize
            Dim MySessionNumber As Integer = 1
            ' MySessionNumber is 1-based, so with start 8 the rows numbered 9–12 are imported, and
            ' the loop stops once the page holds PageSize rows.
            For Each drSessionRow As DataRow In _CurrentSectionStatus.SalePointContent
                If MySessionNumber > _StartSessionNumber Then
                    MyPage.ImportRow(drSessionRow)
                End If
                MySessionNumber = MySessionNumber + 1
                If MyPage.Rows.Count = _PageSize Then
                    Exit For
                End If
            Next
            ' ShowPage is not raised for an empty page, so the screen keeps what it showed before.
            If MyPage.Rows.Count = 0 Then
                Exit Sub
            End If
            RaiseEvent ShowPage(MyPage)
        Catch ex As Exception
            ShowError(Err)
        End Try

    End Sub


    ''' <summary>
    ''' Reads the session IDs that have an OPEN or EDIT_OPEN, non-deleted invoice in tblInvoice30,
    ''' and frees each OCCUPIED row in the view whose ID is not among them. EDITED and RESERVED rows
    ''' are left alone. Select returns a separate array, so FreeSalePoint can remove dynamic rows
    ''' from the table during the loop.
    ''' </summary>
    Private Sub FreeSalePoints()
        Me._MySql = "SELECT DISTINCT SessionAutoID FROM tblInvoice30 WHERE InvoiceStatusID IN (" & AppEnums.InvoiceStatusID.OPEN & "," & AppEnums.InvoiceStatusID.EDIT_OPEN & " ) AND IsDeleted=0"
        Dim InvoiceSessions As DataTable = DB.ExecuteQuery(Me._MySql)

        For Each drSalePoint As DataRow In _SalePointView.Select("SalePointStatusID=" & SalePointStatus.OCCUPIED & "")
            Dim drInvoice() As DataRow = InvoiceSessions.Select("SessionAutoID='" & drSalePoint("SessionAutoID") & "'")
            If drInvoice.Length = 0 Then
                Me.FreeSalePoint(drSalePoint("SessionAutoID"), False)
            End If
        Next

    End Sub

End Class
