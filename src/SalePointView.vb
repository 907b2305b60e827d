Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions
Public Class SalePointView

#Region "Declarations"
    Public Delegate Sub ShowPageEventHandler(ByVal SalePointPage As DataTable)
    Public Event ShowPage As ShowPageEventHandler

    Public Delegate Sub ChangeSectionEventHandler(ByVal SectionStatus As SectionStatus)
    Public Event ChangeSection As ChangeSectionEventHandler

    Private _MySql As String = Nothing

    Public Enum SalePointType
        FIXED_SALE_POINT = 1
        DYNAMICE_SALE_POINT = 2
        ROOM_SERVICE = 3
        EDITED_SALE_POINT = 4
    End Enum

    Public Enum SalePointOperations
        OPEN_SALE_POINT
        FREE_SALE_POINT
        ADD_SALE_POINT
        RSERVE_SALE_POINT
        SET_DISCOUNT
        SET_SALE_PERSON
        SET_SALE_POINT_TITLE
        BLOCK_UNBLOCK_SALE_POINT
        LOCK_UNLOCK_SALE_POINT
    End Enum

    Public Enum SalePointStatus

        NOT_AVAILABLE = -1

        FREE = 0
        OCCUPIED = 1
        EDITED = 2
        BLOCK = 3

        'Miscellaneous
        RESERVED = 51
    End Enum

    Public Enum BlockStatus
        BLOCK = 0
        UNBLOCK = 1
    End Enum

    Public Enum LockStatus
        LOCK = 0
        UNLOCK = 1
    End Enum

    Public Enum PageType
        PREVIOUS_PAGE = 0
        NEXT_PAGE = 1
        SAME_PAGE = 2
    End Enum

    Public Structure SectionStatus
        Public SectionOrder As Short
        Public SectionContent As DataRow
        Public SectionPageCount As Short
        Public SectionPageNumber As Short
        Public SectionAutoID As String
        Public SectionTitle As String
        Public SectionDefaultPriceListID As Short
        Public SectionType As AppEnums.SectionType

        Public SalePointContent() As DataRow
        Public SalePointType As SalePointType
        Public SalePoint As SalePoint      'Currently Selected Salepoint
    End Structure

    Private _CurrentSectionStatus As SectionStatus
    Public ReadOnly Property GetCurrentSectionStatus() As SectionStatus
        Get
            Return _CurrentSectionStatus
        End Get
    End Property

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

#End Region



    Public ReadOnly Property GetSections() As DataTable
        Get
            Return _Sections
        End Get
    End Property

    Default Public ReadOnly Property GetSectionTitle(ByVal SectionAutoID As String) As String
        Get
            Dim drReturn() As DataRow = _Sections.Select("SectionAutoID='" & SectionAutoID & "'")
            Dim SectionTitle As String = Nothing
            If drReturn.Length > 0 Then
                SectionTitle = drReturn(0).Item("SectionTitle").ToString
            End If
            Return SectionTitle
        End Get
    End Property

#Region "Runtime Code"

    Private _MachineID As String
    Private _Sections As DataTable
    Private _SalePointView As DataTable
    Private _ActiveSectionCount As Short = 0

    Private _PageSize As Short
    Private _SalePointCount As Short = 0
    Private _PageCount As Short = 0

    Private _RoomServices As New DataTable

    Public ReadOnly Property GetBookingRow(ByVal SessionAutoID As String) As DataRow
        Get
            If _RoomServices.Rows.Count = 0 Then Return Nothing
            Dim drSessionView() As DataRow = _SalePointView.Select("SessionAutoID='" & SessionAutoID & "'")
            If drSessionView.Length = 0 Then Return Nothing
            Dim drBookingRows() As DataRow = _RoomServices.Select("BookingAutoID='" & drSessionView(0)("BookingAutoID") & "'")
            If drBookingRows.Length > 0 Then
                Return drBookingRows(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Sub New(ByVal MachineID As String)
        _MachineID = MachineID
    End Sub

    Sub New(ByVal PageSize As Integer, ByVal MachineID As String)
        Try
            _PageSize = PageSize
            _MachineID = MachineID

            _MySql = "DELETE FROM tblSession WHERE SalePointTypeID=" & SalePointType.ROOM_SERVICE & " AND SalePointStatusID<>" & SalePointStatus.OCCUPIED & ""
            DB.Execute(_MySql)

            _MySql = "SELECT IIF(IsNull(COUNT(*)),0,COUNT(*)) AS SessionCount FROM tblSession WHERE (MachineID='" & SqlText(_MachineID) & "' OR MachineID='0' OR MachineID='' OR MachineID IS NULL) "
            Dim dt As DataTable = DB.ExecuteQuery(_MySql)
            If dt.Rows(0).Item("SessionCount") = 0 Then 'If 0 THEN Create Fixed sessions
                CreateSession(False)
            End If

            LoadSalePoints()
            Dim drRs() As DataRow = _Sections.Select("SectionAutoID='RS'")
            If drRs.Length > 0 Then
                LoadRoomService()
            End If

        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub LoadSalePoints()
        _MySql = "DELETE FROM tblSession WHERE DefaultSection=0 AND SalePointStatusID=" & SalePointStatus.FREE & " AND MachineID='" & SqlText(_MachineID) & "'"
        DB.Execute(_MySql)

        _MySql = "SELECT * FROM tblSession WHERE (MachineID='" & SqlText(_MachineID) & "' OR MachineID='0' OR MachineID='' OR MachineID IS NULL) ORDER BY SerialNumber"
        _SalePointView = DB.ExecuteQuery(_MySql)
        _SalePointCount = _SalePointView.Rows.Count
        _PageCount = GetPageCount(_SalePointCount, _PageSize)

        _MySql = "SELECT SalePointTitles,SectionAutoID,SectionTitle,SectionTypeID,SectionOrder,SectionCharacter,PriceListID,BlockSection FROM tblSection WHERE IsDeleted=0 ORDER BY SectionOrder"
        _Sections = DB.ExecuteQuery(_MySql)
        FreeSalePoints()

        'Section Orders
        _Sections.Columns.Add("MyOrder", Type.GetType("System.Int16"))
        Dim drSectionRows() As DataRow
        Dim i As Short = 1
        _ActiveSectionCount = 0
        For Each drSection As DataRow In _Sections.Rows
            drSectionRows = _SalePointView.Select("SectionAutoID='" & drSection.Item("SectionAutoID").ToString() & "'")
            If drSectionRows.Length = 0 Then Continue For

            If drSection.Item("BlockSection") Then
                For Each drSalePoint As DataRow In drSectionRows
                    _SalePointView.Rows.Remove(drSalePoint)
                Next
            Else
                drSection.Item("MyOrder") = i
                i += 1
                _ActiveSectionCount += 1
            End If
        Next

        ChangeSectionPage(1)
        _CurrentSectionStatus.SectionPageNumber = 1
        _CurrentSectionStatus.SectionOrder = 1
    End Sub

    Private Sub LoadRoomService()
        _MySql = "SELECT * FROM DwellBooking"
        _RoomServices = DB.ExecuteQuery(_MySql)

        Dim EmptyBookingCount As Integer
        EmptyBookingCount = Val(_SalePointView.Compute("COUNT(BookingAutoID)", "BookingAutoID=''").ToString)

        For Each drBooking As DataRow In _RoomServices.Rows
            Dim drRooms() As DataRow = _SalePointView.Select("BookingAutoID='" & drBooking.Item("BookingAutoID") & "'")
            If drRooms.Length = 0 Then
                Dim drNewRoom As DataRow = _SalePointView.NewRow
                drNewRoom.Item("SessionAutoID") = Guid.NewGuid.ToString
                drNewRoom.Item("MachineID") = _MachineID

                drNewRoom.Item("SessionDateTime") = DB.GetDateTime(0)
                drNewRoom.Item("SectionAutoID") = "RS"
                drNewRoom.Item("UserAutoID") = CurrentUser.UserInfoAutoID
                If drBooking.Item("RoomTitle").ToString.Length > 20 Then
                    drNewRoom.Item("SalePointTitle") = drBooking.Item("RoomTitle").ToString.Substring(0, 20)
                Else
                    drNewRoom.Item("SalePointTitle") = drBooking.Item("RoomTitle")
                End If
                drNewRoom.Item("SalePointAlias") = drBooking.Item("RoomTitle")
                drNewRoom.Item("IsLocked") = False
                drNewRoom.Item("SalePointStatusID") = SalePointStatus.FREE
                drNewRoom.Item("InvoiceTagAutoID") = ""
                drNewRoom.Item("GuestName") = drBooking.Item("BookingName")
                drNewRoom.Item("GuestCount") = 1
                drNewRoom.Item("GuestReferenceAutoID") = ""
                drNewRoom.Item("SalePointTypeID") = SalePointType.ROOM_SERVICE
                drNewRoom.Item("DiscountValue") = 0
                drNewRoom.Item("DiscountTypeID") = 0
                drNewRoom.Item("SalePersonAutoID") = CurrentUser.UserInfoAutoID
                drNewRoom.Item("BookingAutoID") = drBooking.Item("BookingAutoID")

                AddSession(drNewRoom)
                _SalePointView.Rows.Add(drNewRoom)
            End If
        Next
    End Sub

    Private Function GetPageCount(ByVal Rows As Integer, ByVal PageSize As Short)
        Dim pgCount As Integer = 0
        Try
            Dim d As Double = 0.0
            d = Rows / PageSize
            pgCount = Int(d)
            If d > Int(d) Then pgCount += 1
        Catch Ex As Exception
            ShowError(Err)
        End Try
        Return pgCount
    End Function

    Public Function AllowCreateSession() As Boolean
        _MySql = "SELECT IIF(IsNull(COUNT(*)),0,COUNT(*)) AS ActiveSessionCount FROM tblSession WHERE SalePointStatusID<>" & SalePointStatus.FREE & ""
        Dim dt As DataTable = DB.ExecuteQuery(_MySql)
        If dt.Rows.Count = 0 Then Return False
        If Val(dt.Rows(0).Item("ActiveSessionCount").ToString) > 0 Then Return False
        Return True
    End Function

    Public Function CreateSession(Optional ByVal RemoveExistingSessions As Boolean = True) As Boolean
        Try
            _MySql = Nothing
            If RemoveExistingSessions = True Then
                _MySql = "DELETE FROM tblSession"
                DB.Execute(_MySql)
            End If
            _MySql = "SELECT SalePointTitles,SectionAutoID,SectionTitle,SectionTypeID,SectionOrder,SectionCharacter FROM tblSection WHERE IsDeleted=0 ORDER BY SectionOrder"
            Dim dt As DataTable = DB.ExecuteQuery(_MySql)

            Dim myStringBuilder As New System.Text.StringBuilder
            Dim dtNow As Date = DB.GetDateTime(0)
            Dim SectionName As String = Nothing
            Dim drSections() As DataRow = dt.Select("", "SectionOrder")
            For Each drSection As DataRow In drSections
                If drSection.Item("SectionTypeID") = AppEnums.SectionType.HOME_DELIVERY OrElse drSection.Item("SectionTypeID") = AppEnums.SectionType.TAKE_AWAY Then
                    SectionName = CStr(drSection.Item("SectionCharacter").ToString & "1").Trim
                    _MySql = "INSERT INTO [tblSession](SessionAutoID,MachineID,SessionDateTime,SectionAutoID,UserAutoID,SalePointTitle,SalePointAlias,IsLocked,SalePointStatusID,InvoiceTagAutoID,GuestName,GuestCount,GuestReferenceAutoID,SalePointTypeID,DiscountValue,DiscountTypeID,SalePersonAutoID,DefaultSection) VALUES('" _
                    & Guid.NewGuid.ToString & "','" _
                    & SqlText(_MachineID) & "','" _
                    & Format(dtNow, "dd-MMM-yyyy HH:mm:ss") & "','" _
                    & SqlText(drSection.Item("SectionAutoID")) & "','','" _
                    & SqlText(SectionName) & "','" _
                    & SqlText(SectionName) & "',0," _
                    & SalePointStatus.FREE & ",'','',1,''," _
                    & SalePointType.DYNAMICE_SALE_POINT & ",0," _
                    & AppEnums.PrecentageAmountModeID.PERCENTAGE & ",'',1)"
                    DB.ExecuteQuery(_MySql)
                    Continue For
                End If

                For Each s As String In drSection.Item("SalePointTitles").ToString.Split(",")
                    If s.ToString = Nothing Then Continue For
                    SectionName = CStr(drSection.Item("SectionCharacter").ToString & CStr(s)).Trim
                    _MySql = "INSERT INTO [tblSession](SessionAutoID,MachineID,SessionDateTime,SectionAutoID,UserAutoID,SalePointTitle,SalePointAlias,IsLocked,SalePointStatusID,InvoiceTagAutoID,GuestName,GuestCount,GuestReferenceAutoID,SalePointTypeID,DiscountValue,DiscountTypeID,SalePersonAutoID,DefaultSection) VALUES('" _
                    & Guid.NewGuid.ToString & "','" _
                    & SqlText(_MachineID) & "','" _
                    & Format(dtNow, "dd-MMM-yyyy HH:mm:ss") & "','" _
                    & SqlText(drSection.Item("SectionAutoID")) & "','','" _
                    & SqlText(SectionName) & "','" _
                    & SqlText(SectionName) & "',0," _
                    & SalePointStatus.FREE & ",'','',1,''," _
                    & SalePointType.FIXED_SALE_POINT & ",0," _
                    & AppEnums.PrecentageAmountModeID.PERCENTAGE & ",'',1)"
                    DB.ExecuteQuery(_MySql)
                Next
            Next


            RefreshRoomServiceSalePoints()
        Catch Ex As Exception
            ShowError(Err)
            Return False
        End Try
        Return True
    End Function

    Public Sub RefreshRoomServiceSalePoints()

    End Sub

    Public Function GetActiveSalePointCount(Optional ByVal SectionAutoID As String = Nothing) As Integer
        Try
            Dim RtnValue As Short = 0
            If SectionAutoID = Nothing Then
                RtnValue = Val(_SalePointView.Compute("COUNT(SalePointStatusID)", "SalePointStatusID=" & SalePointStatus.OCCUPIED & " OR SalePointStatusID=" & SalePointStatus.RESERVED & " OR SalePointStatusID=" & SalePointStatus.EDITED & "").ToString)
            Else
                RtnValue = Val(_SalePointView.Compute("COUNT(SalePointStatusID)", "(SalePointStatusID=" & SalePointStatus.OCCUPIED & " OR SalePointStatusID=" & SalePointStatus.RESERVED & " OR SalePointStatusID=" & SalePointStatus.EDITED & ") AND SectionAutoID='" & SectionAutoID & "'").ToString)
            End If
            Return RtnValue
        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Function

    Public Sub SelectSalePoint(ByVal SessionAutoID As String)
        Try
            Dim drSection() As DataRow
            Dim drSalePointRow() As DataRow = _SalePointView.Select("SessionAutoID='" & SessionAutoID & "'")
            If drSalePointRow.Length = 0 Then Exit Sub
            drSection = _Sections.Select("SectionAutoID='" & drSalePointRow(0).Item("SectionAutoID") & "'")
            If drSection.Length = 0 Then Exit Sub
            Dim pn As Short = GetPageNumber(drSection(0).Item("SectionAutoID"), SessionAutoID)

            _CurrentSectionStatus.SectionPageNumber = GetPageNumber(drSection(0).Item("SectionAutoID"), SessionAutoID)
            _CurrentSectionStatus.SectionOrder = drSection(0).Item("MyOrder")

            GetPage(PageType.SAME_PAGE, drSalePointRow(0))

        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Function GetPageNumber(ByVal SectionAutoID As String, ByVal SessionAutoID As String) As Short
        Dim MyPageNumber As Short = 1
        Dim RemainingPageSize As Short = _PageSize
        For Each drSalePointRow As DataRow In _SalePointView.Select("SectionAutoID='" & SectionAutoID & "'")
            If drSalePointRow.Item("SessionAutoID") = SessionAutoID Then
                Return MyPageNumber
            Else
                RemainingPageSize -= 1
                If RemainingPageSize = 0 Then
                    RemainingPageSize = _PageSize
                    MyPageNumber += 1
                End If
            End If
        Next
    End Function

    Public ReadOnly Property IsSalePointRunningOnOtherCounter(ByVal SessionAutoID As String) As Boolean
        Get
            Dim RowCount As Short = DB.GetRowCount("tblSession", "SessionAutoID='" & SqlText(SessionAutoID) & "' AND MachineID<>'' AND MachineID<>'0' AND MachineID IS NOT NULL AND MachineID<>'" & SqlText(_MachineID) & "'")
            If RowCount > 0 Then Return True
            Return False
        End Get
    End Property

    Public Sub OpenSalePoint(ByVal SessionAutoID As String)
        Try
            Dim drSalePointRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
            If drSalePointRow.Length = 0 Then Exit Sub

            Dim ValidOperation As Boolean = IsValideOperation(SalePointOperations.OPEN_SALE_POINT, drSalePointRow(0))
            If ValidOperation = False Then Exit Sub

            Dim dtCurrentDateTime As Date = DB.GetDateTime(0)

            If objSetting.GlobalSetting.StopClockAtMidnight <> 0 Then
                Dim dt As Date = CDate(Format(dtCurrentDateTime.AddDays(-1), "dd MMM yyyy") & " 23:59:00")
                Dim dt6 As Date = dt.AddHours(6)
                If dt < dtCurrentDateTime And dtCurrentDateTime < dt6 Then
                    dtCurrentDateTime = dt
                End If
            End If

            drSalePointRow(0).Item("SessionDateTime") = dtCurrentDateTime
            drSalePointRow(0).Item("SalePointStatusID") = SalePointStatus.OCCUPIED
            drSalePointRow(0).Item("MachineID") = _MachineID
            drSalePointRow(0).Item("UserAutoID") = CurrentUser.UserInfoAutoID

            UpdateSession(drSalePointRow(0), SessionAutoID)

            GetPage(PageType.SAME_PAGE, drSalePointRow(0))

        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Public Sub FreeSalePoint(ByVal SessionAutoID As String, Optional ByVal AutoRefresh As Boolean = True)
        Try
            Dim drSalePointRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
            If drSalePointRow.Length = 0 Then Exit Sub

            Dim ValidOperation As Boolean = IsValideOperation(SalePointOperations.FREE_SALE_POINT, drSalePointRow(0))
            If ValidOperation = False Then Exit Sub

            If drSalePointRow(0).Item("SalePointTypeID") = SalePointType.DYNAMICE_SALE_POINT Then
                If Not CBool(drSalePointRow(0).Item("DefaultSection")) Then
                    RemoveSession(SessionAutoID)
                    _SalePointView.Rows.Remove(drSalePointRow(0))
                    If AutoRefresh Then GetPage(PageType.SAME_PAGE)
                    Exit Sub
                End If
            End If

            Dim dtCurrentDateTime As Date = DB.GetDateTime(0)

            drSalePointRow(0).Item("SessionAutoID") = Guid.NewGuid.ToString
            drSalePointRow(0).Item("SessionDateTime") = dtCurrentDateTime
            drSalePointRow(0).Item("SalePointStatusID") = SalePointStatus.FREE
            drSalePointRow(0).Item("InvoiceTagAutoID") = Nothing
            drSalePointRow(0).Item("DiscountValue") = 0
            drSalePointRow(0).Item("DiscountTypeID") = AppEnums.PrecentageAmountModeID.PERCENTAGE

            If drSalePointRow(0).Item("SalePointTypeID") <> SalePointType.ROOM_SERVICE Then
                drSalePointRow(0).Item("SalePointAlias") = drSalePointRow(0).Item("SalePointTitle").ToString
                drSalePointRow(0).Item("GuestName") = Nothing
                drSalePointRow(0).Item("GuestCount") = 1
                drSalePointRow(0).Item("GuestReferenceAutoID") = Nothing
            End If

            UpdateSession(drSalePointRow(0), SessionAutoID)
            If AutoRefresh Then GetPage(PageType.SAME_PAGE, drSalePointRow(0))

        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Public Sub AddSalePoint()

        Dim SessionAutoID As String = Guid.NewGuid.ToString

        Try

            If _CurrentSectionStatus.SalePointType <> SalePointType.DYNAMICE_SALE_POINT Then
                Exit Sub
            End If

            Dim drNewSalePoint As DataRow = _SalePointView.NewRow
            Dim dtCurrentDateTime As Date = DB.GetDateTime(0)

            With drNewSalePoint
                .Item("SalePointTitle") = GetSalePointTitle(_CurrentSectionStatus.SectionContent)
                .Item("SalePointAlias") = .Item("SalePointTitle")
                .Item("SalePointTypeID") = _CurrentSectionStatus.SalePointType
                .Item("SectionAutoID") = _CurrentSectionStatus.SectionAutoID
                .Item("SessionAutoID") = SessionAutoID
                .Item("SessionDateTime") = dtCurrentDateTime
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
                .Item("DefaultSection") = False
                .Item("IsLocked") = 0
                _SalePointView.Rows.Add(drNewSalePoint)
            End With

            AddSession(drNewSalePoint)

            SelectSalePoint(SessionAutoID)

        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Public Function ReserveSalePoint(ByVal SessionAutoID As String, ByVal GuestName As String, ByVal GuestCount As String, ByVal GuestReferenceAutoID As String, ByVal SalePointAlias As String) As String
        Dim NewSessionAutid As String = Guid.NewGuid.ToString
        Try

            Dim drSalePointRows() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
            If drSalePointRows.Length = 0 Then Return Nothing

            Dim ValidOperation As Boolean = IsValideOperation(SalePointOperations.RSERVE_SALE_POINT, drSalePointRows(0))
            If ValidOperation = False Then Return Nothing

            Dim dtCurrentDateTime As Date = DB.GetDateTime(0)

            drSalePointRows(0).Item("SessionAutoID") = NewSessionAutid
            drSalePointRows(0).Item("SessionDateTime") = dtCurrentDateTime
            drSalePointRows(0).Item("SalePointAlias") = SalePointAlias
            drSalePointRows(0).Item("SalePointStatusID") = SalePointStatus.RESERVED
            drSalePointRows(0).Item("GuestName") = GuestName
            drSalePointRows(0).Item("GuestCount") = GuestCount
            drSalePointRows(0).Item("GuestReferenceAutoID") = GuestReferenceAutoID
            drSalePointRows(0).Item("UserAutoID") = CurrentUser.UserInfoAutoID

            UpdateSession(drSalePointRows(0), SessionAutoID)

            GetPage(PageType.SAME_PAGE, drSalePointRows(0))

        Catch Ex As Exception
            ShowError(Err)
            Return Nothing
        End Try
        Return NewSessionAutid
    End Function

    Public Function BlockUnblockSalePoint(ByVal SessionAutoID As String, ByVal BlockStatus As BlockStatus) As Boolean
        Try

            Dim drSalePointRows() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
            If drSalePointRows.Length = 0 Then Return False

            Dim ValidOperation As Boolean = IsValideOperation(SalePointOperations.BLOCK_UNBLOCK_SALE_POINT, drSalePointRows(0))
            If ValidOperation = False Then Return False

            If BlockStatus = SalePointView.BlockStatus.BLOCK Then
                drSalePointRows(0).Item("SalePointStatusID") = SalePointStatus.BLOCK
            Else
                drSalePointRows(0).Item("SalePointStatusID") = SalePointStatus.FREE
            End If
            UpdateSession(drSalePointRows(0), SessionAutoID)

            GetPage(PageType.SAME_PAGE, drSalePointRows(0))

        Catch Ex As Exception
            ShowError(Err)
            Return False
        End Try
        Return True
    End Function

    Public Function LockUnlockSalePoint(ByVal SessionAutoID As String, ByVal LockeStatus As LockStatus) As Boolean
        Dim drSalePointRows() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSalePointRows.Length = 0 Then Return False
        Dim ValidOperation As Boolean = IsValideOperation(SalePointOperations.LOCK_UNLOCK_SALE_POINT, drSalePointRows(0))
        If ValidOperation = False Then Return False
        If LockeStatus = SalePointView.LockStatus.LOCK Then
            drSalePointRows(0).Item("IsLocked") = True
        Else
            drSalePointRows(0).Item("IsLocked") = False
        End If
        UpdateSession(drSalePointRows(0), SessionAutoID)
        Return True
    End Function

    Public Sub SetDiscount(ByVal SessionAutoID As String, ByVal DiscountValue As Double)
        Dim drSalePointRows() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSalePointRows.Length = 0 Then Exit Sub

        If DiscountValue > 100.0 Then Exit Sub
        Dim ValidOperation As Boolean = IsValideOperation(SalePointOperations.SET_DISCOUNT, drSalePointRows(0))
        If ValidOperation = False Then Exit Sub

        drSalePointRows(0).Item("DiscountValue") = DiscountValue
        drSalePointRows(0).Item("DiscountTypeID") = AppEnums.PrecentageAmountModeID.PERCENTAGE

        UpdateSession(drSalePointRows(0), SessionAutoID)
        GetPage(PageType.SAME_PAGE, drSalePointRows(0))
    End Sub

    Public Sub SetGuestDetails(ByVal SessionAutoID As String, ByVal GuestName As String, ByVal GuestReferenceAutoID As String, ByVal GuestCount As Short)
        Dim drSalePointRows() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSalePointRows.Length = 0 Then Exit Sub

        Dim ValidOperation As Boolean = IsValideOperation(SalePointOperations.SET_DISCOUNT, drSalePointRows(0))
        If ValidOperation = False Then Exit Sub

        drSalePointRows(0).Item("GuestName") = GuestName
        drSalePointRows(0).Item("GuestReferenceAutoID") = GuestReferenceAutoID
        drSalePointRows(0).Item("GuestCount") = GuestCount
        UpdateSession(drSalePointRows(0), SessionAutoID)
        GetPage(PageType.SAME_PAGE, drSalePointRows(0))
    End Sub

    Public Sub SetSalePerson(ByVal SessionAutoID As String, ByVal SalePersonAutoID As String)
        Dim drSalePointRows() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSalePointRows.Length = 0 Then Exit Sub

        Dim ValidOperation As Boolean = IsValideOperation(SalePointOperations.SET_SALE_PERSON, drSalePointRows(0))
        If ValidOperation = False Then Exit Sub

        drSalePointRows(0).Item("SalePersonAutoID") = SalePersonAutoID
        UpdateSession(drSalePointRows(0), SessionAutoID)

        GetPage(PageType.SAME_PAGE, drSalePointRows(0))
    End Sub

    Public Sub SetSalePointTitle(ByVal SessionAutoID As String, ByVal SalePointAlias As String)
        Dim drSalePointRows() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSalePointRows.Length = 0 Then Exit Sub

        Dim ValidOperation As Boolean = IsValideOperation(SalePointOperations.SET_SALE_POINT_TITLE, drSalePointRows(0))
        If ValidOperation = False Then Exit Sub

        drSalePointRows(0).Item("SalePointAlias") = SalePointAlias
        UpdateSession(drSalePointRows(0), SessionAutoID)

        GetPage(PageType.SAME_PAGE, drSalePointRows(0))
    End Sub

    Private Function IsValideOperation(ByVal SalePointOperation As SalePointOperations, ByVal drDataRow As DataRow) As Boolean
        Select Case SalePointOperation
            Case SalePointOperations.OPEN_SALE_POINT
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.FREE Then Return True
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.RESERVED Then Return True

            Case SalePointOperations.FREE_SALE_POINT
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.EDITED Then Return True
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.OCCUPIED Then Return True
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.RESERVED Then Return True

            Case SalePointOperations.ADD_SALE_POINT

            Case SalePointOperations.RSERVE_SALE_POINT
                If drDataRow.Item("SalePointTypeID") = SalePointType.ROOM_SERVICE Then Return False
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.FREE Then Return True

            Case SalePointOperations.BLOCK_UNBLOCK_SALE_POINT
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.FREE Then Return True
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.BLOCK Then Return True

            Case SalePointOperations.LOCK_UNLOCK_SALE_POINT
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.FREE Then Return True

            Case SalePointOperations.SET_DISCOUNT, SalePointOperations.SET_SALE_PERSON, SalePointOperations.SET_SALE_POINT_TITLE
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.FREE Then Return True
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.EDITED Then Return True
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.OCCUPIED Then Return True
                If drDataRow.Item("SalePointStatusID") = SalePointStatus.RESERVED Then Return True
        End Select

        Return False
    End Function

    Public Function GetSalePoint(ByVal SessionAutoID As String) As SalePoint
        Dim drSalePointRow() As DataRow = _SalePointView.Select("SessionAutoID = '" & SessionAutoID & "'")
        If drSalePointRow.Length = 0 Then
            Return New SalePoint(Nothing)
        Else
            Return New SalePoint(drSalePointRow(0))
        End If
    End Function

    Private Function GetSalePointTitle(ByVal SectonRow As DataRow) As String
        Dim MyCount As Short = 1
        Dim SalePointTitle As String = Nothing

        Dim SalePointName As String = Nothing
        For Each drSalePointTitle As DataRow In _SalePointView.Select("SectionAutoID='" & SectonRow.Item("SectionAutoID") & "'")
            SalePointName = drSalePointTitle.Item("SalePointTitle")
            If SectonRow.Item("SectionCharacter").ToString <> "" Then SalePointName = SalePointName.Replace(SectonRow.Item("SectionCharacter").ToString, "")
            SalePointName = SalePointName.Trim
            If MyCount < Val(SalePointName) Then MyCount = Val(SalePointName)
        Next
        SalePointTitle = SectonRow.Item("SectionCharacter").ToString & CStr(MyCount + 1)
        Return SalePointTitle.Trim
    End Function

    Public ReadOnly Property GetSalePoints(Optional ByVal SectionAutoID As String = Nothing) As DataTable
        Get
            If SectionAutoID = Nothing Then Return _SalePointView
            Return DB.FilterDataTable(_SalePointView, "SectionAutoID='" & SectionAutoID & "'", "SalePointTitle")
        End Get
    End Property

#Region "Session Processing"

    Private Function AddSession(ByVal SalePointRow As DataRow) As Boolean
        _MySql = "INSERT INTO [tblSession](SessionAutoID,MachineID,SessionDateTime,SectionAutoID,UserAutoID,SalePointTitle,SalePointAlias,IsLocked,SalePointStatusID,InvoiceTagAutoID,GuestName,GuestCount,GuestReferenceAutoID,SalePointTypeID,DiscountValue,DiscountTypeID,SalePersonAutoID,DefaultSection) VALUES('" _
        & SqlText(SalePointRow.Item("SessionAutoID")) & "','" _
        & SqlText(_MachineID) & "','" _
        & Format(SalePointRow.Item("SessionDateTime"), "dd-MMM-yyyy HH:mm:ss") & "','" _
        & SqlText(SalePointRow.Item("SectionAutoID")) & "','" _
        & SqlText(SalePointRow.Item("UserAutoID")) & "','" _
        & SalePointRow.Item("SalePointTitle").ToString.Replace("'", "´") & "','" _
        & SalePointRow.Item("SalePointAlias").ToString.Replace("'", "´") & "'," _
        & SalePointRow.Item("IsLocked") & "," _
        & SalePointRow.Item("SalePointStatusID") & ",'" _
        & SqlText(SalePointRow.Item("InvoiceTagAutoID")) & "','" _
        & SalePointRow.Item("GuestName").ToString.Replace("'", "´") & "'," _
        & SalePointRow.Item("GuestCount") & ",'" _
        & SqlText(SalePointRow.Item("GuestReferenceAutoID")) & "'," _
        & SalePointRow.Item("SalePointTypeID") & "," _
        & SalePointRow.Item("DiscountValue") & "," _
        & SalePointRow.Item("DiscountTypeID") & ",'" _
        & SqlText(SalePointRow.Item("SalePersonAutoID")) & "',0)"
        DB.Execute(_MySql)
        Return True
    End Function

    Private Function UpdateSession(ByVal SalePointRow As DataRow, ByVal SessionAutoID As String) As Boolean
        Dim SalePointTitle As String = SalePointRow.Item("SalePointTitle").ToString.Replace("'", "´")
        Dim SalePointAlias As String = SalePointRow.Item("SalePointAlias").ToString.Replace("'", "´")
        Dim GuestName As String = Nothing
        If SalePointRow.Item("GuestName").ToString <> Nothing Then
            GuestName = SalePointRow.Item("GuestName").ToString.Replace("'", "´")
        End If
        _MySql = "UPDATE [tblSession] SET " _
        & "SessionAutoID='" & SqlText(SalePointRow.Item("SessionAutoID")) & "'," _
        & "MachineID='" & SqlText(SalePointRow.Item("MachineID")) & "'," _
        & "SessionDateTime='" & Format(SalePointRow.Item("SessionDateTime"), "dd-MMM-yyyy HH:mm:ss") & "'," _
        & "SectionAutoID='" & SqlText(SalePointRow.Item("SectionAutoID")) & "'," _
        & "UserAutoID='" & SqlText(SalePointRow.Item("UserAutoID")) & "'," _
        & "SalePointTitle='" & SalePointTitle & "'," _
        & "SalePointAlias='" & SalePointAlias & "'," _
        & "IsLocked=" & SalePointRow.Item("IsLocked") & "," _
        & "SalePointStatusID=" & SalePointRow.Item("SalePointStatusID") & "," _
        & "InvoiceTagAutoID='" & SqlText(SalePointRow.Item("InvoiceTagAutoID")) & "'," _
        & "GuestName='" & GuestName & "'," _
        & "GuestCount=" & SalePointRow.Item("GuestCount") & "," _
        & "GuestReferenceAutoID='" & SqlText(SalePointRow.Item("GuestReferenceAutoID")) & "'," _
        & "SalePointTypeID='" & SalePointRow.Item("SalePointTypeID") & "'," _
        & "DiscountValue=" & Convert.ToString(SalePointRow.Item("DiscountValue"), System.Globalization.CultureInfo.InvariantCulture) & "," _
        & "DiscountTypeID=" & SalePointRow.Item("DiscountTypeID") & "," _
        & "SalePersonAutoID='" & SqlText(SalePointRow.Item("SalePersonAutoID")) & "'" _
        & " WHERE SessionAutoID = '" & SqlText(SessionAutoID) & "'"
        DB.Execute(_MySql)
        Return True
    End Function

    Private Function RemoveSession(ByVal SessionAutoID As String) As Boolean
        _MySql = "DELETE FROM tblSession WHERE SessionAutoID = '" & SqlText(SessionAutoID) & "'"
        DB.Execute(_MySql)
        Return True
    End Function

    Private Function SqlText(ByVal Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return String.Empty
        Return Value.ToString.Replace("'", "''")
    End Function

#End Region

    Public Function Refresh() As Boolean
        LoadSalePoints()
        Dim drRs() As DataRow = _Sections.Select("SectionAutoID='RS'")
        If drRs.Length > 0 Then
            LoadRoomService()
        End If
        Return True
    End Function

    Private Sub ChangeSectionPage(ByVal MyOrder As Short, Optional ByVal PageNumber As Short = 1, Optional ByVal SessionRow As DataRow = Nothing, Optional ByVal ShowLastPage As Boolean = False)
        Try
            Dim drSessionView() As DataRow

            Dim drSectionRows() As DataRow = _Sections.Select("MyOrder=" & CStr(MyOrder) & "")
            If drSectionRows.Length = 0 Then Exit Sub

            Dim drSelectedSalePoints() As DataRow = _SalePointView.Select("SectionAutoID='" & drSectionRows(0).Item("SectionAutoID").ToString & "'")
            _CurrentSectionStatus.SalePointContent = drSelectedSalePoints

            _CurrentSectionStatus.SectionOrder = MyOrder
            _CurrentSectionStatus.SectionPageCount = GetPageCount(drSelectedSalePoints.Length, _PageSize)
            If ShowLastPage Then
                _CurrentSectionStatus.SectionPageNumber = _CurrentSectionStatus.SectionPageCount
            Else
                _CurrentSectionStatus.SectionPageNumber = PageNumber
            End If

            _CurrentSectionStatus.SectionAutoID = drSelectedSalePoints(0).Item("SectionAutoID")
            _CurrentSectionStatus.SectionTitle = Me.GetSectionTitle(drSelectedSalePoints(0).Item("SectionAutoID"))
            _CurrentSectionStatus.SalePointType = drSelectedSalePoints(0).Item("SalePointTypeID")

            _CurrentSectionStatus.SectionContent = drSectionRows(0)
            _CurrentSectionStatus.SectionDefaultPriceListID = drSectionRows(0).Item("PriceListID")
            _CurrentSectionStatus.SectionType = drSectionRows(0).Item("SectionTypeID")
            Dim drRowSalePoint As DataRow = drSelectedSalePoints(0)
            If SessionRow Is Nothing Then
                drSessionView = _SalePointView.Select("SectionAutoID='" & drSelectedSalePoints(0).Item("SectionAutoID") & "' AND SalePointStatusID=" & SalePointStatus.OCCUPIED & "")
                If drSessionView.Length > 0 Then
                    drRowSalePoint = drSessionView(0)
                End If
            Else
                drRowSalePoint = SessionRow
            End If
            Dim sp As New SalePoint(drRowSalePoint)
            _CurrentSectionStatus.SalePoint = sp
            RaiseEvent ChangeSection(_CurrentSectionStatus)

        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Public Sub GetPage(ByVal PageType As PageType, Optional ByVal SelectedSalePointRow As DataRow = Nothing)
        Dim dt As New DataTable

        Try
            Dim MySectionOrder As Short = _CurrentSectionStatus.SectionOrder
            Select Case PageType
                Case PageType.NEXT_PAGE
                    _CurrentSectionStatus.SectionPageNumber += 1
                    MySectionOrder += 1
                    If _CurrentSectionStatus.SectionPageNumber > _CurrentSectionStatus.SectionPageCount Or _CurrentSectionStatus.SectionPageNumber < 1 Then
                        If MySectionOrder > _ActiveSectionCount Then MySectionOrder = 1
                        If MySectionOrder < 1 Then MySectionOrder = _ActiveSectionCount
                        ChangeSectionPage(MySectionOrder)
                    End If

                Case PageType.PREVIOUS_PAGE
                    _CurrentSectionStatus.SectionPageNumber -= 1
                    MySectionOrder -= 1
                    If _CurrentSectionStatus.SectionPageNumber > _CurrentSectionStatus.SectionPageCount Or _CurrentSectionStatus.SectionPageNumber < 1 Then
                        If MySectionOrder > _ActiveSectionCount Then MySectionOrder = 1
                        If MySectionOrder < 1 Then MySectionOrder = _ActiveSectionCount
                        ChangeSectionPage(MySectionOrder, , , True)
                    End If

                Case PageType.SAME_PAGE
                    ChangeSectionPage(MySectionOrder, _CurrentSectionStatus.SectionPageNumber, SelectedSalePointRow)

            End Select
            dt = _SalePointView.Clone
            Dim SkipNextRows As Integer = (_CurrentSectionStatus.SectionPageNumber - 1) * _PageSize
            Dim MyCounter As Integer = 1
            For Each drRow As DataRow In _CurrentSectionStatus.SalePointContent
                If MyCounter > SkipNextRows Then
                    dt.ImportRow(drRow)
                End If
                MyCounter += 1
                If dt.Rows.Count = _PageSize Then Exit For
            Next
            If dt.Rows.Count = 0 Then Exit Sub
            'Show Salepoint page
            RaiseEvent ShowPage(dt)
        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub FreeSalePoints()
        Dim drInvoice() As DataRow
        Dim dtInvoice As DataTable

        _MySql = "SELECT DISTINCT SessionAutoID FROM tblInvoice30 WHERE InvoiceStatusID IN (" & 0 & "," & 2 & " ) AND IsDeleted=0"
        dtInvoice = DB.ExecuteQuery(_MySql)
        For Each drSessionView As DataRow In _SalePointView.Select("SalePointStatusID=" & SalePointStatus.OCCUPIED & "")
            drInvoice = dtInvoice.Select("SessionAutoID='" & drSessionView.Item("SessionAutoID") & "'")
            If drInvoice.Length = 0 Then
                FreeSalePoint(drSessionView.Item("SessionAutoID"), False)
            End If
        Next
    End Sub

#End Region

End Class
