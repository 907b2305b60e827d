' Maps one row of tblSection to an object and writes it back. A caller either loads a section by
' key through the string constructor or wraps an already-fetched DataRow, and both routes fill the
' properties through SetValues. When no matching row is found, ResetValues supplies defaults
' instead. Update builds an INSERT when SectionAutoID is empty, creating a new GUID key, and an
' UPDATE of every column otherwise. Delete only sets IsDeleted, so the row stays in the table.
' Straight apostrophes in text fields are replaced by an acute accent both on load and before
' saving, which keeps them from closing the single-quoted SQL literals the values are placed in.
Imports System.Data.OleDb
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions
Public Class Section
    Private _KeyAutoID As String
    Public Property SectionAutoID As String
    Public Property SectionTitle As String
    Public Property SalePointTitles As String
    Public Property SectionTypeID As Integer
    Public Property SectionOrder As Integer
    Public Property SectionCharacter As String
    Public Property LocationAutoID As String
    Public Property InvoiceStartNumber As Integer
    Public Property InvoiceNumberFormat As Integer
    Public Property InvoiceStartDate As Date
    Public Property InvoicePrefix As String
    Public Property InvoiceResetTypeID As Integer
    Public Property InvoicePrintCount As Double
    Public Property PriceListID As Integer
    Public Property AutoSettelmentTypeID As Integer
    Public Property AutoPrintKOT As Integer
    Public Property KOTPrintCount As Integer
    Public Property KOTCancellationStateID As Integer
    Public Property KOTPrintConfirmation As Integer
    Public Property PrintOrderCanceledTicket As Integer
    Public Property IsSystemDefined As Integer
    Public Property SkipServiceCharge As Integer
    Public Property BlockSection As Integer
    Public Property IsDeleted As Integer

    ''' <summary>
    ''' Loads the first row whose key matches and whose IsDeleted is 0, with apostrophes in the key
    ''' doubled for the SQL literal. A missing or deleted key leaves the object at ResetValues
    ''' defaults with SectionAutoID Nothing, so a later Update inserts a new row instead of changing
    ''' the requested one. Errors are shown through ShowError rather than thrown, so the caller
    ''' still receives a partly filled object.
    ''' </summary>
    Public Sub New(ByVal KeyAutoID As String)
        Try
            Dim Row As DataTable
            Dim SQLQuery As String
            ' TOP 1 limits the result to a single row even if several rows share the key.
            SQLQuery = "SELECT TOP 1 * FROM tblSection WHERE SectionAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND IsDeleted=0"
            Row = DB.ExecuteQuery(SQLQuery)
            ' An empty table means no live row has this key, and ResetValues then fills in the
            ' defaults.
            If Row.Rows.Count > 0 Then
                SetValues(Row.Rows(0))
            Else
                ResetValues()
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the object from a row the caller has already fetched, with no query of its own. The
    ''' row must contain every column SetValues reads. Otherwise the error goes to ShowError and
    ''' every property after the missing column keeps its default.
    ''' </summary>
    Public Sub New(ByVal _Row As DataRow)
        Try
            Me.SetValues(_Row)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the reader's current record, so the caller must already have advanced it onto a row.
    ''' The column mapping repeats the DataRow overload exactly, so a column added to the class must
    ''' be added to both.
    ''' </summary>
    Private Sub SetValues(ByVal _Reader As Common.DbDataReader)
        Try
            With _Reader
                SectionAutoID = .Item("SectionAutoID").ToString.Replace("'", "´")
                SectionTitle = .Item("SectionTitle").ToString.Replace("'", "´")
                SalePointTitles = .Item("SalePointTitles").ToString.Replace("'", "´")
                ' Val reads the leading numeric part of the value's text, so "12abc" gives 12 and
                ' non-numeric text gives 0. The Double result is then converted to Integer.
                SectionTypeID = Val(.Item("SectionTypeID"))
                SectionOrder = Val(.Item("SectionOrder"))
                SectionCharacter = .Item("SectionCharacter").ToString.Replace("'", "´")
                LocationAutoID = .Item("LocationAutoID").ToString.Replace("'", "´")
                InvoiceStartNumber = Val(.Item("InvoiceStartNumber"))
                InvoiceNumberFormat = Val(.Item("InvoiceNumberFormat"))
                ' Date and flag columns are assigned directly rather than through Val. A value
                ' that cannot convert throws, and the Catch skips every assignment after it.
                InvoiceStartDate = .Item("InvoiceStartDate")
                InvoicePrefix = .Item("InvoicePrefix").ToString.Replace("'", "´")
                InvoiceResetTypeID = Val(.Item("InvoiceResetTypeID"))
                InvoicePrintCount = Val(.Item("InvoicePrintCount"))
                PriceListID = Val(.Item("PriceListID"))
                AutoSettelmentTypeID = Val(.Item("AutoSettelmentTypeID"))
                AutoPrintKOT = .Item("AutoPrintKOT")
                KOTPrintCount = Val(.Item("KOTPrintCount"))
                KOTCancellationStateID = Val(.Item("KOTCancellationStateID"))
                KOTPrintConfirmation = .Item("KOTPrintConfirmation")
                PrintOrderCanceledTicket = .Item("PrintOrderCanceledTicket")
                IsSystemDefined = .Item("IsSystemDefined")
                SkipServiceCharge = .Item("SkipServiceCharge")
                BlockSection = .Item("BlockSection")
                IsDeleted = .Item("IsDeleted")
            End With
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' The overload both constructors use. It is the same mapping as the reader version above.
    ''' </summary>
    Private Sub SetValues(ByVal _Reader As DataRow)
        Try
            With _Reader
                SectionAutoID = .Item("SectionAutoID").ToString.Replace("'", "´")
                SectionTitle = .Item("SectionTitle").ToString.Replace("'", "´")
                SalePointTitles = .Item("SalePointTitles").ToString.Replace("'", "´")
                SectionTypeID = Val(.Item("SectionTypeID"))
                SectionOrder = Val(.Item("SectionOrder"))
                SectionCharacter = .Item("SectionCharacter").ToString.Replace("'", "´")
                LocationAutoID = .Item("LocationAutoID").ToString.Replace("'", "´")
                InvoiceStartNumber = Val(.Item("InvoiceStartNumber"))
                InvoiceNumberFormat = Val(.Item("InvoiceNumberFormat"))
                InvoiceStartDate = .Item("InvoiceStartDate")
                InvoicePrefix = .Item("InvoicePrefix").ToString.Replace("'", "´")
                InvoiceResetTypeID = Val(.Item("InvoiceResetTypeID"))
                InvoicePrintCount = Val(.Item("InvoicePrintCount"))
                PriceListID = Val(.Item("PriceListID"))
                AutoSettelmentTypeID = Val(.Item("AutoSettelmentTypeID"))
                AutoPrintKOT = .Item("AutoPrintKOT")
                KOTPrintCount = Val(.Item("KOTPrintCount"))
                KOTCancellationStateID = Val(.Item("KOTCancellationStateID"))
                KOTPrintConfirmation = .Item("KOTPrintConfirmation")
                PrintOrderCanceledTicket = .Item("PrintOrderCanceledTicket")
                IsSystemDefined = .Item("IsSystemDefined")
                SkipServiceCharge = .Item("SkipServiceCharge")
                BlockSection = .Item("BlockSection")
                IsDeleted = .Item("IsDeleted")
            End With
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Sets all text properties to Nothing and all numbers to 0. InvoiceStartDate gets the time
    ''' DB.GetDateTime returns. Leaving SectionAutoID as Nothing is what makes Update treat the
    ''' object as new.
    ''' </summary>
    Private Sub ResetValues()
        Try
            Dim DtNow As Date = DB.GetDateTime
            SectionAutoID = Nothing
            SectionTitle = Nothing
            SalePointTitles = Nothing
            SectionTypeID = 0
            SectionOrder = 0
            SectionCharacter = Nothing
            LocationAutoID = Nothing
            InvoiceStartNumber = 0
            InvoiceNumberFormat = 0
            InvoiceStartDate = DtNow
            InvoicePrefix = Nothing
            InvoiceResetTypeID = 0
            InvoicePrintCount = 0
            PriceListID = 0
            AutoSettelmentTypeID = 0
            AutoPrintKOT = 0
            KOTPrintCount = 0
            KOTCancellationStateID = 0
            KOTPrintConfirmation = 0
            PrintOrderCanceledTicket = 0
            IsSystemDefined = 0
            SkipServiceCharge = 0
            BlockSection = 0
            IsDeleted = 0
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current property values. A string compared with Nothing in VB counts as empty, so
    ''' both a Nothing and an empty SectionAutoID lead to an INSERT, and any other value leads to an
    ''' UPDATE.
    ''' </summary>
    Public Sub Update()
        Try
            Dim SQLQuery As String
            ' Each guard skips a Nothing value so that ToString is not called on a null reference.
            If SectionAutoID <> Nothing Then SectionAutoID = SectionAutoID.ToString.Replace("'", "´")
            If SectionTitle <> Nothing Then SectionTitle = SectionTitle.ToString.Replace("'", "´")
            If SalePointTitles <> Nothing Then SalePointTitles = SalePointTitles.ToString.Replace("'", "´")
            If SectionCharacter <> Nothing Then SectionCharacter = SectionCharacter.ToString.Replace("'", "´")
            If LocationAutoID <> Nothing Then LocationAutoID = LocationAutoID.ToString.Replace("'", "´")
            If InvoicePrefix <> Nothing Then InvoicePrefix = InvoicePrefix.ToString.Replace("'", "´")
            SQLQuery = Nothing
            If SectionAutoID = Nothing Then
                ' The new GUID is kept on the object, so after a successful insert the next Update
                ' call runs an UPDATE against that row. If DB.Execute throws, the GUID stays
                ' assigned and a retry also takes the UPDATE branch.
                SectionAutoID = Guid.NewGuid.ToString
                ' Column order in this list must match the order of the concatenated values that
                ' follow. Text and date values are wrapped in single quotes, and numeric values
                ' are not.
                SQLQuery = "INSERT INTO [tblSection](SectionAutoID,SectionTitle,SalePointTitles,SectionTypeID,SectionOrder,SectionCharacter,LocationAutoID,InvoiceStartNumber,InvoiceNumberFormat,InvoiceStartDate,InvoicePrefix,InvoiceResetTypeID,InvoicePrintCount,PriceListID,AutoSettelmentTypeID,AutoPrintKOT,KOTPrintCount,KOTCancellationStateID,KOTPrintConfirmation,PrintOrderCanceledTicket,IsSystemDefined,SkipServiceCharge,BlockSection,IsDeleted) VALUES(" &
                "'" & SectionAutoID & "'," &
                "'" & SectionTitle & "'," &
                "'" & SalePointTitles & "'," &
                "" & SectionTypeID & "," &
                "" & SectionOrder & "," &
                "'" & SectionCharacter & "'," &
                "'" & LocationAutoID & "'," &
                "" & InvoiceStartNumber & "," &
                "" & InvoiceNumberFormat & "," &
                "'" & Format(InvoiceStartDate, "dd-MMM-yyyy HH:mm:ss") & "'," &
                "'" & InvoicePrefix & "'," &
                "" & InvoiceResetTypeID & "," &
                "" & InvoicePrintCount & "," &
                "" & PriceListID & "," &
                "" & AutoSettelmentTypeID & "," &
                "" & AutoPrintKOT & "," &
                "" & KOTPrintCount & "," &
                "" & KOTCancellationStateID & "," &
                "'" & KOTPrintConfirmation & "'," &
                "" & PrintOrderCanceledTicket & "," &
                "" & IsSystemDefined & "," &
                "" & SkipServiceCharge & "," &
                "" & BlockSection & "," &
                "" & IsDeleted & ")"
            Else
                ' Every column is rewritten, including the key, which is set to its own value. If
                ' no row has this key, the statement changes nothing.
                SQLQuery = "UPDATE [tblSection] SET " &
                "SectionAutoID='" & SectionAutoID & "'," &
                "SectionTitle='" & SectionTitle & "'," &
                "SalePointTitles='" & SalePointTitles & "'," &
                "SectionTypeID=" & SectionTypeID & "," &
                "SectionOrder=" & SectionOrder & "," &
                "SectionCharacter='" & SectionCharacter & "'," &
                "LocationAutoID='" & LocationAutoID & "'," &
                "InvoiceStartNumber=" & InvoiceStartNumber & "," &
                "InvoiceNumberFormat=" & InvoiceNumberFormat & "," &
                "InvoiceStartDate='" & Format(InvoiceStartDate, "dd-MMM-yyyy HH:mm:ss") & "'," &
                "InvoicePrefix='" & InvoicePrefix & "'," &
                "InvoiceResetTypeID=" & InvoiceResetTypeID & "," &
                "InvoicePrintCount=" & InvoicePrintCount & "," &
                "PriceListID=" & PriceListID & "," &
                "AutoSettelmentTypeID=" & AutoSettelmentTypeID & "," &
                "AutoPrintKOT=" & AutoPrintKOT & "," &
                "KOTPrintCount=" & KOTPrintCount & "," &
                "KOTCancellationStateID=" & KOTCancellationStateID & "," &
                "KOTPrintConfirmation='" & KOTPrintConfirmation & "'," &
                "PrintOrderCanceledTicket=" & PrintOrderCanceledTicket & "," &
                "IsSystemDefined=" & IsSystemDefined & "," &
                "SkipServiceCharge=" & SkipServiceCharge & "," &
                "BlockSection=" & BlockSection & "," &
                "IsDeleted=" & IsDeleted & " WHERE SectionAutoID = '" & SectionAutoID & "'"
            End If
            ' A failure is passed to the caller, which shows it.
            DB.Execute(SQLQuery)
        Catch ex As Exception
            ' Throw without an argument passes on the original exception with its stack trace,
            ' unlike the constructors, which show errors themselves.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Marks the row as deleted by the key passed in, not by this object's SectionAutoID, so any
    ''' instance can delete any section. Afterwards the string constructor no longer finds that row.
    ''' There is no Try block here, so a failure goes straight to the caller.
    ''' </summary>
    Public Sub Delete(ByVal KeyAutoID As String)
        Dim SQLQuery As String
        SQLQuery = "UPDATE tblSection SET IsDeleted=1 WHERE SectionAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DB.Execute(SQLQuery)
    End Sub

End Class
