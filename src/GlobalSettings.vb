' Holds the settings stored in tblSettingsG as typed fields, loading them when the object is
' constructed and writing them back on request. The constructor reads the first row whose
' IsDeleted is 0 and fills the fields from it through SetValues. When no such row exists, it uses
' fixed defaults from ResetValues instead. Callers then change properties and call Update, which
' builds one INSERT when SettingGAutoID is empty and one UPDATE keyed on it otherwise. Delete
' marks a row deleted by key without touching the object, so the constructor's query skips that
' row from then on. Text values have apostrophes swapped for ´ on load and before saving, so they
' can sit inside quoted SQL literals.
Imports LiveLineD20

Public Class GlobalSettings

    Dim _KeyAutoID As String

    ''' <summary>
    ''' Key of the loaded row. It is Nothing after ResetValues, and Update reads an empty or Nothing
    ''' key as the signal to INSERT rather than UPDATE.
    ''' </summary>
    Dim _SettingGAutoID As String
    Public Property SettingGAutoID() As String
        Get
            Return _SettingGAutoID
        End Get
        Set(ByVal value As String)
            _SettingGAutoID = value
        End Set
    End Property

    Dim _OutletID As String
    ''' <summary>
    ''' Comes from the row when one is loaded, or from the license's disk serial number when
    ''' ResetValues runs.
    ''' </summary>
    Public Property OutletID() As String
        Get
            Return _OutletID
        End Get
        Set(ByVal value As String)
            _OutletID = value
        End Set
    End Property

    Dim _OutletTitle As String
    Public Property OutletTitle() As String
        Get
            Return _OutletTitle
        End Get
        Set(ByVal value As String)
            _OutletTitle = value
        End Set
    End Property

    Dim _OutletAddress As String
    Public Property OutletAddress() As String
        Get
            Return _OutletAddress
        End Get
        Set(ByVal value As String)
            _OutletAddress = value
        End Set
    End Property

    Dim _FooterNote As String
    Public Property FooterNote() As String
        Get
            Return _FooterNote
        End Get
        Set(ByVal value As String)
            _FooterNote = value
        End Set
    End Property

    ''' <summary>
    ''' Update does not swap this field's apostrophes for ´. A value set through the property keeps
    ''' them, and the SQL doubles each one as '' instead. A value loaded by SetValues has already
    ''' had them replaced.
    ''' </summary>
    Dim _LicenseInfo As String
    Public Property LicenseInfo() As String
        Get
            Return _LicenseInfo
        End Get
        Set(ByVal value As String)
            _LicenseInfo = value
        End Set
    End Property


    Dim _DwellInnDatabase As String
    Public Property DwellInnDatabase() As String
        Get
            Return _DwellInnDatabase
        End Get
        Set(ByVal value As String)
            _DwellInnDatabase = value
        End Set
    End Property

    Dim _InvoiceNumberStrategyID As Integer
    Public Property InvoiceNumberStrategyID() As Integer
        Get
            Return _InvoiceNumberStrategyID
        End Get
        Set(ByVal value As Integer)
            _InvoiceNumberStrategyID = value
        End Set
    End Property

    Dim _NetAmountRoundTypeID As Integer
    Public Property NetAmountRoundTypeID() As Integer
        Get
            Return _NetAmountRoundTypeID
        End Get
        Set(ByVal value As Integer)
            _NetAmountRoundTypeID = value
        End Set
    End Property

    Dim _NetAmountRoundingDigits As Integer
    Public Property NetAmountRoundingDigits() As Integer
        Get
            Return _NetAmountRoundingDigits
        End Get
        Set(ByVal value As Integer)
            _NetAmountRoundingDigits = value
        End Set
    End Property

    Dim _TaxAmountRoundingDigits As Integer
    Public Property TaxAmountRoundingDigits() As Integer
        Get
            Return _TaxAmountRoundingDigits
        End Get
        Set(ByVal value As Integer)
            _TaxAmountRoundingDigits = value
        End Set
    End Property

    ''' <summary>
    ''' CheckPermit, AutoPermit and the other Integer flags below use 0 for off. ResetValues assigns
    ''' True to several of them, and VB converts True to -1, so those defaults are stored and
    ''' written as -1.
    ''' </summary>
    Dim _CheckPermit As Integer
    Public Property CheckPermit() As Integer
        Get
            Return _CheckPermit
        End Get
        Set(ByVal value As Integer)
            _CheckPermit = value
        End Set
    End Property

    ''' <summary>
    ''' Handled like LicenseInfo: Update leaves its apostrophes alone and the SQL doubles them. Its
    ''' default in ResetValues is the text "999".
    ''' </summary>
    Dim _PermitRequiredGroupID As String
    Public Property PermitRequiredGroupID() As String
        Get
            Return _PermitRequiredGroupID
        End Get
        Set(ByVal value As String)
            _PermitRequiredGroupID = value
        End Set
    End Property


    Dim _AutoPermit As Integer
    Public Property AutoPermit() As Integer
        Get
            Return _AutoPermit
        End Get
        Set(ByVal value As Integer)
            _AutoPermit = value
        End Set
    End Property

    Dim _VATOnDiscountedAmount As Integer
    Public Property VATOnDiscountedAmount() As Integer
        Get
            Return _VATOnDiscountedAmount
        End Get
        Set(ByVal value As Integer)
            _VATOnDiscountedAmount = value
        End Set
    End Property

    Dim _ServiceTaxOnDiscountedAmount As Integer
    Public Property ServiceTaxOnDiscountedAmount() As Integer
        Get
            Return _ServiceTaxOnDiscountedAmount
        End Get
        Set(ByVal value As Integer)
            _ServiceTaxOnDiscountedAmount = value
        End Set
    End Property

    Dim _ServiceChargeOnDiscountedAmount As Integer
    Public Property ServiceChargeOnDiscountedAmount() As Integer
        Get
            Return _ServiceChargeOnDiscountedAmount
        End Get
        Set(ByVal value As Integer)
            _ServiceChargeOnDiscountedAmount = value
        End Set
    End Property

    Dim _PrintTotallingSlip As Integer
    Public Property PrintTotallingSlip() As Integer
        Get
            Return _PrintTotallingSlip
        End Get
        Set(ByVal value As Integer)
            _PrintTotallingSlip = value
        End Set
    End Property

    Dim _StopClockAtMidnight As Integer
    Public Property StopClockAtMidnight() As Integer
        Get
            Return _StopClockAtMidnight
        End Get
        Set(ByVal value As Integer)
            _StopClockAtMidnight = value
        End Set
    End Property

    ''' <summary>
    ''' TimeUptoID1 to TimeUptoID5 default to the ascending values 7, 10, 13, 20 and 24 in
    ''' ResetValues, and both SQL statements write them unquoted as bare numbers.
    ''' </summary>
    Dim _TimeUptoID1 As Integer
    Public Property TimeUptoID1() As Integer
        Get
            Return _TimeUptoID1
        End Get
        Set(ByVal value As Integer)
            _TimeUptoID1 = value
        End Set
    End Property

    Dim _TimeUptoID2 As Integer
    Public Property TimeUptoID2() As Integer
        Get
            Return _TimeUptoID2
        End Get
        Set(ByVal value As Integer)
            _TimeUptoID2 = value
        End Set
    End Property

    Dim _TimeUptoID3 As Integer
    Public Property TimeUptoID3() As Integer
        Get
            Return _TimeUptoID3
        End Get
        Set(ByVal value As Integer)
            _TimeUptoID3 = value
        End Set
    End Property

    Dim _TimeUptoID4 As Integer
    Public Property TimeUptoID4() As Integer
        Get
            Return _TimeUptoID4
        End Get
        Set(ByVal value As Integer)
            _TimeUptoID4 = value
        End Set
    End Property

    Dim _TimeUptoID5 As Integer
    Public Property TimeUptoID5() As Integer
        Get
            Return _TimeUptoID5
        End Get
        Set(ByVal value As Integer)
            _TimeUptoID5 = value
        End Set
    End Property

    ''' <summary>
    ''' The one Double setting, defaulting to 36. Update formats it with the invariant culture so
    ''' the decimal point is always "." in the SQL. For example, 36.5 stays 36.5, where a
    ''' comma-decimal culture would give 36,5, which the VALUES list would split into two values.
    ''' </summary>
    Dim _IconSize As Double
    Public Property IconSize() As Double
        Get
            Return _IconSize
        End Get
        Set(ByVal value As Double)
            _IconSize = value
        End Set
    End Property

    ''' <summary>
    ''' When any of these report fields is Nothing, concatenation turns it into an empty string, so
    ''' the row receives '' rather than NULL.
    ''' </summary>
    Dim _ReportToEmailAddress As String
    Public Property ReportToEmailAddress() As String
        Get
            Return _ReportToEmailAddress
        End Get
        Set(ByVal value As String)
            _ReportToEmailAddress = value
        End Set
    End Property

    Dim _ReportToMobileNumber As String
    Public Property ReportToMobileNumber() As String
        Get
            Return _ReportToMobileNumber
        End Get
        Set(ByVal value As String)
            _ReportToMobileNumber = value
        End Set
    End Property

    Dim _ReportToServer As String
    Public Property ReportToServer() As String
        Get
            Return _ReportToServer
        End Get
        Set(ByVal value As String)
            _ReportToServer = value
        End Set
    End Property

    Dim _PrintNCOrderTicket As Integer
    Public Property PrintNCOrderTicket() As Integer
        Get
            Return _PrintNCOrderTicket
        End Get
        Set(ByVal value As Integer)
            _PrintNCOrderTicket = value
        End Set
    End Property

    Dim _CancelBatchOrderTicket As Integer
    Public Property CancelBatchOrderTicket() As Integer
        Get
            Return _CancelBatchOrderTicket
        End Get
        Set(ByVal value As Integer)
            _CancelBatchOrderTicket = value
        End Set
    End Property


    Dim _SectionWiseMIS As Integer
    Public Property SectionWiseMIS() As Integer
        Get
            Return _SectionWiseMIS
        End Get
        Set(ByVal value As Integer)
            _SectionWiseMIS = value
        End Set
    End Property

    Dim _AddItemOnEnter As Integer
    Public Property AddItemOnEnter() As Integer
        Get
            Return _AddItemOnEnter
        End Get
        Set(ByVal value As Integer)
            _AddItemOnEnter = value
        End Set
    End Property


    ''' <summary>
    ''' 0 for a live row. Delete changes only the table, so this field stays 0 on an object whose
    ''' row has been marked deleted.
    ''' </summary>
    Dim _IsDeleted As Integer
    Public Property IsDeleted() As Integer
        Get
            Return _IsDeleted
        End Get
        Set(ByVal value As Integer)
            _IsDeleted = value
        End Set
    End Property

    ''' <summary>
    ''' Errors here are shown through LiveLine20Functions.ShowError and not thrown, so construction
    ''' still completes. If the query fails before SetValues or ResetValues runs, the fields keep
    ''' their type defaults: Nothing for text and 0 for numbers.
    ''' </summary>
    Public Sub New()

        Try

            Dim Reader As Common.DbDataReader
            Dim strSQL As String

            ' TOP 1 has no ORDER BY. If several rows have IsDeleted=0, the database chooses which
            ' one is loaded.
            strSQL = "SELECT TOP 1 * FROM tblSettingsG WHERE IsDeleted=0"
            Reader = DLLObjects.DB.LoadDataReader(strSQL)

            ' Read returns False for an empty result, such as a fresh table, which leads to
            ' defaults instead of an error. The reader is closed on both branches.
            If Reader.Read Then

                SetValues(Reader)
                ' SetValues catches its own errors, so this Close is reached even when a column
                ' fails to convert.
                Reader.Close()

            Else

                Reader.Close()
                ResetValues()

            End If

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Copies one row into the fields. Text columns go through ToString, so a DBNull becomes an
    ''' empty string, and each apostrophe becomes ´. If any conversion throws, the Catch shows the
    ''' error, and every field after that column keeps the value it had before.
    ''' </summary>
    Private Sub SetValues(ByVal _Reader As Common.DbDataReader)
        Try
            With _Reader

                _SettingGAutoID = .Item("SettingGAutoID").ToString.Replace("'", "´")
                _OutletID = .Item("OutletID").ToString.Replace("'", "´")
                _OutletTitle = .Item("OutletTitle").ToString.Replace("'", "´")
                _OutletAddress = .Item("OutletAddress").ToString.Replace("'", "´")
                _FooterNote = .Item("FooterNote").ToString.Replace("'", "´")
                _LicenseInfo = .Item("LicenseInfo").ToString.Replace("'", "´")
                _DwellInnDatabase = .Item("DwellInnDatabase").ToString.Replace("'", "´")
                ' Val parses the leading number from the value's text. Its Double result is
                ' converted to the Integer field on assignment.
                _InvoiceNumberStrategyID = Val(.Item("InvoiceNumberStrategyID"))
                _NetAmountRoundTypeID = Val(.Item("NetAmountRoundTypeID"))
                _NetAmountRoundingDigits = Val(.Item("NetAmountRoundingDigits"))
                _TaxAmountRoundingDigits = Val(.Item("TaxAmountRoundingDigits"))
                _CheckPermit = Val(.Item("CheckPermit"))
                _PermitRequiredGroupID = .Item("PermitRequiredGroupID").ToString.Replace("'", "´")
                _AutoPermit = Val(.Item("AutoPermit"))
                _VATOnDiscountedAmount = Val(.Item("VATOnDiscountedAmount"))
                ' From here several flags use CInt. It turns a bit column's True into -1 and
                ' throws on a DBNull column instead of giving 0.
                _ServiceTaxOnDiscountedAmount = CInt(.Item("ServiceTaxOnDiscountedAmount"))
                _ServiceChargeOnDiscountedAmount = CInt(.Item("ServiceChargeOnDiscountedAmount"))
                _PrintTotallingSlip = CInt(.Item("PrintTotallingSlip"))
                _StopClockAtMidnight = CInt(.Item("StopClockAtMidnight"))
                _TimeUptoID1 = Val(.Item("TimeUptoID1"))
                _TimeUptoID2 = Val(.Item("TimeUptoID2"))
                _TimeUptoID3 = Val(.Item("TimeUptoID3"))
                _TimeUptoID4 = Val(.Item("TimeUptoID4"))
                _TimeUptoID5 = Val(.Item("TimeUptoID5"))
                _IconSize = Val(.Item("IconSize"))
                _ReportToEmailAddress = .Item("ReportToEmailAddress").ToString.Replace("'", "´")
                _ReportToMobileNumber = .Item("ReportToMobileNumber").ToString.Replace("'", "´")
                _ReportToServer = .Item("ReportToServer").ToString.Replace("'", "´")
                _PrintNCOrderTicket = CInt(.Item("PrintNCOrderTicket"))
                _CancelBatchOrderTicket = CInt(.Item("CancelBatchOrderTicket"))
                _SectionWiseMIS = CInt(.Item("SectionWiseMIS"))
                _AddItemOnEnter = CInt(.Item("AddItemOnEnter"))
                ' IsDeleted is always 0 here, because the constructor's query only returns rows
                ' with IsDeleted=0.
                _IsDeleted = Val(.Item("IsDeleted"))

            End With
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Defaults used when no live row exists. SettingGAutoID stays Nothing, so the first Update on
    ''' this object inserts these values as a new row. Errors are shown, not thrown, like in
    ''' SetValues.
    ''' </summary>
    Private Sub ResetValues()

        Try

            _SettingGAutoID = Nothing
            ' The only default taken from outside this class, read from the license information.
            _OutletID = DLLObjects.License.Info.DiskSerialNumber
            _OutletTitle = Nothing
            _OutletAddress = Nothing
            _FooterNote = Nothing
            _LicenseInfo = Nothing
            _DwellInnDatabase = Nothing
            _InvoiceNumberStrategyID = 1
            _NetAmountRoundTypeID = 2
            _NetAmountRoundingDigits = 0
            _TaxAmountRoundingDigits = 2
            _CheckPermit = 0
            _PermitRequiredGroupID = "999"
            _AutoPermit = 0
            _VATOnDiscountedAmount = True
            _ServiceTaxOnDiscountedAmount = True
            _ServiceChargeOnDiscountedAmount = True
            _PrintTotallingSlip = 0
            _StopClockAtMidnight = True
            _TimeUptoID1 = 7
            _TimeUptoID2 = 10
            _TimeUptoID3 = 13
            _TimeUptoID4 = 20
            _TimeUptoID5 = 24
            _IconSize = 36
            _ReportToEmailAddress = Nothing
            _ReportToMobileNumber = Nothing
            _ReportToServer = Nothing
            _PrintNCOrderTicket = True
            _CancelBatchOrderTicket = True
            _SectionWiseMIS = 0
            _AddItemOnEnter = True
            _IsDeleted = 0

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current field values with one SQL statement built by string concatenation. Text
    ''' goes into quoted literals. Integer fields go in bare or inside quotes, depending on the
    ''' column.
    ''' </summary>
    Public Sub Update()

        Dim blnInsert As Boolean = False

        Try

            Dim strSQL As String


            ' A string compares equal to Nothing when it is empty, so these lines run only for
            ' non-empty text. They change the fields themselves, so after saving the object holds
            ' the altered text. For example, Sea's Edge becomes Sea´s Edge.
            If _SettingGAutoID <> Nothing Then _SettingGAutoID = _SettingGAutoID.ToString.Replace("'", "´")
            If _OutletID <> Nothing Then _OutletID = _OutletID.ToString.Replace("'", "´")
            If _OutletTitle <> Nothing Then _OutletTitle = _OutletTitle.ToString.Replace("'", "´")
            If _OutletAddress <> Nothing Then _OutletAddress = _OutletAddress.ToString.Replace("'", "´")
            If _FooterNote <> Nothing Then _FooterNote = _FooterNote.ToString.Replace("'", "´")
            If _DwellInnDatabase <> Nothing Then _DwellInnDatabase = _DwellInnDatabase.ToString.Replace("'", "´")
            If _ReportToEmailAddress <> Nothing Then _ReportToEmailAddress = _ReportToEmailAddress.ToString.Replace("'", "´")
            If _ReportToMobileNumber <> Nothing Then _ReportToMobileNumber = _ReportToMobileNumber.ToString.Replace("'", "´")
            If _ReportToServer <> Nothing Then _ReportToServer = _ReportToServer.ToString.Replace("'", "´")


            strSQL = Nothing

            ' An ID that is Nothing or empty compares equal to Nothing here, so either one inserts
            ' a new row rather than updating. The new GUID is stored in the field first, so a
            ' second Update on this object takes the UPDATE branch once the INSERT succeeds.
            If _SettingGAutoID = Nothing Then

                blnInsert = True
                _SettingGAutoID = Guid.NewGuid.ToString

                ' In this column list, the flag values are sent as quoted text such as '-1' or
                ' '0'. The rounding, strategy, time and IsDeleted values go unquoted. The order of
                ' the VALUES must match the order of the column names above.
                strSQL = "INSERT INTO [tblSettingsG]" & _
                "(SettingGAutoID,OutletID,OutletTitle,OutletAddress,FooterNote,LicenseInfo,DwellInnDatabase," & _
                "InvoiceNumberStrategyID,NetAmountRoundTypeID,NetAmountRoundingDigits,TaxAmountRoundingDigits,CheckPermit,PermitRequiredGroupID,AutoPermit,VATOnDiscountedAmount,ServiceTaxOnDiscountedAmount,ServiceChargeOnDiscountedAmount,PrintTotallingSlip,StopClockAtMidnight," & _
                "TimeUptoID1,TimeUptoID2,TimeUptoID3,TimeUptoID4,TimeUptoID5,IconSize," & _
                "ReportToEmailAddress,ReportToMobileNumber,ReportToServer,PrintNCOrderTicket,CancelBatchOrderTicket,AddItemOnEnter,IsDeleted) VALUES(" & _
                "'" & _SettingGAutoID & "'," & _
                "'" & _OutletID & "'," & _
                "'" & _OutletTitle & "'," & _
                "'" & _OutletAddress & "'," & _
                "'" & _FooterNote & "'," & _
                "'" & Replace(_LicenseInfo, "'", "''") & "'," & _
                "'" & _DwellInnDatabase & "'," & _
                _InvoiceNumberStrategyID & "," & _
                _NetAmountRoundTypeID & "," & _
                _NetAmountRoundingDigits & "," & _
                _TaxAmountRoundingDigits & ",'" & _
                _CheckPermit & "','" & _
                Replace(_PermitRequiredGroupID, "'", "''") & "','" & _
                _AutoPermit & "','" & _
                _VATOnDiscountedAmount & "','" & _
                _ServiceTaxOnDiscountedAmount & "','" & _
                _ServiceChargeOnDiscountedAmount & "','" & _
                _PrintTotallingSlip & "','" & _
                _StopClockAtMidnight & "'," & _
                _TimeUptoID1 & "," & _
                _TimeUptoID2 & "," & _
                _TimeUptoID3 & "," & _
                _TimeUptoID4 & "," & _
                _TimeUptoID5 & "," & _
                _IconSize.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & _
                _ReportToEmailAddress & "','" & _
                _ReportToMobileNumber & "','" & _
                _ReportToServer & "','" & _
                _PrintNCOrderTicket & "','" & _
                _CancelBatchOrderTicket & "','" & _
                _AddItemOnEnter & "'," & _
                _IsDeleted & ")"


            Else


                ' Sets every listed column, including SettingGAutoID to its own value, on the row
                ' with the matching key. If the key was changed through the property to one with
                ' no row, the statement changes no row.
                strSQL = "UPDATE [tblSettingsG] SET " & _
                "SettingGAutoID='" & _SettingGAutoID & "'," & _
                "OutletID='" & _OutletID & "'," & _
                "OutletTitle='" & _OutletTitle & "'," & _
                "OutletAddress='" & _OutletAddress & "'," & _
                "FooterNote='" & _FooterNote & "'," & _
                "LicenseInfo='" & Replace(_LicenseInfo, "'", "''") & "'," & _
                "DwellInnDatabase='" & _DwellInnDatabase & "'," & _
                "InvoiceNumberStrategyID=" & _InvoiceNumberStrategyID & "," & _
                "NetAmountRoundTypeID=" & _NetAmountRoundTypeID & "," & _
                "NetAmountRoundingDigits=" & _NetAmountRoundingDigits & "," & _
                "TaxAmountRoundingDigits=" & _TaxAmountRoundingDigits & "," & _
                "CheckPermit='" & _CheckPermit & "'," & _
                "PermitRequiredGroupID='" & Replace(_PermitRequiredGroupID, "'", "''") & "'," & _
                "AutoPermit='" & _AutoPermit & "'," & _
                "VATOnDiscountedAmount='" & _VATOnDiscountedAmount & "'," & _
                "ServiceTaxOnDiscountedAmount='" & _ServiceTaxOnDiscountedAmount & "'," & _
                "ServiceChargeOnDiscountedAmount='" & _ServiceChargeOnDiscountedAmount & "'," & _
                "PrintTotallingSlip='" & _PrintTotallingSlip & "'," & _
                "StopClockAtMidnight='" & _StopClockAtMidnight & "'," & _
                "TimeUptoID1=" & _TimeUptoID1 & "," & _
                "TimeUptoID2=" & _TimeUptoID2 & "," & _
                "TimeUptoID3=" & _TimeUptoID3 & "," & _
                "TimeUptoID4=" & _TimeUptoID4 & "," & _
                "TimeUptoID5=" & _TimeUptoID5 & "," & _
                "IconSize=" & _IconSize.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
                "ReportToEmailAddress='" & _ReportToEmailAddress & "'," & _
                "ReportToMobileNumber='" & _ReportToMobileNumber & "'," & _
                "ReportToServer='" & _ReportToServer & "'," & _
                "PrintNCOrderTicket='" & _PrintNCOrderTicket & "'," & _
                "CancelBatchOrderTicket='" & _CancelBatchOrderTicket & "'," & _
                "AddItemOnEnter='" & _AddItemOnEnter & "'," & _
                "IsDeleted=" & _IsDeleted & _
                " WHERE SettingGAutoID = '" & _SettingGAutoID & "'"


            End If

            ' One statement runs per call. Errors from it are passed to the caller, which shows
            ' them.
            DLLObjects.DB.Execute(strSQL)

        Catch ex As Exception
            ' Removes the GUID chosen for a failed INSERT, so the next Update tries an INSERT
            ' again instead of updating a row that was never written. Throw without an argument
            ' keeps the original stack trace.
            If blnInsert Then _SettingGAutoID = Nothing
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Soft delete: sets IsDeleted=1 on the row with the given key and does not touch this object's
    ''' fields. Apostrophes in the key are doubled so the quoted literal stays whole. Errors are not
    ''' caught here and reach the caller. A later constructor skips that row and either loads
    ''' another live row or falls back to defaults.
    ''' </summary>
    Public Sub Delete(ByVal KeyAutoID As String)

        Dim strSQL As String

        strSQL = "UPDATE tblSettingsG SET IsDeleted=1 " & _
                 "WHERE SettingGAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"

        DLLObjects.DB.Execute(strSQL)

    End Sub

End Class
