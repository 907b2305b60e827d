' Holds one sale point session as read-only values taken from a data row. The constructor either
' copies the row's columns or, when no row is given, fills defaults stamped with the database
' time. Errors in either path go to ShowError instead of being thrown, so a failure partway
' through leaves an object that is only partly filled.
Imports LiveLineD20.DBQueryBuilder
Imports LiveLineD20.DBQuery
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

Public Class SalePoint

    Public ReadOnly Property SessionAutoID As String
    Public ReadOnly Property MachineID As String
    Public ReadOnly Property SessionDateTime As DateTime
    Public ReadOnly Property SectionAutoID As String
    Public ReadOnly Property UserAutoID As String
    Public ReadOnly Property SalePointTitle As String
    Public ReadOnly Property SalePointAlias As String
    Public ReadOnly Property IsLocked As Boolean
    Public ReadOnly Property SalePointStatusID As SalePointView.SalePointStatus
    Public ReadOnly Property InvoiceTagAutoID As String
    Public ReadOnly Property GuestName As String
    Public ReadOnly Property GuestCount As Integer
    Public ReadOnly Property GuestReferenceAutoID As String
    Public ReadOnly Property SalePointTypeID As SalePointView.SalePointType
    Public ReadOnly Property DiscountValue As Double
    Public ReadOnly Property DiscountTypeID As Integer
    Public ReadOnly Property SalePersonAutoID As String


    ''' <summary>
    ''' Passing Nothing gives a FREE sale point stamped with the current database time, instead of
    ''' failing.
    ''' </summary>
    Public Sub New(SalePointRow As DataRow)

        If SalePointRow Is Nothing Then
            ResetValues()
        Else
            SetValues(SalePointRow)
        End If

    End Sub

#Region "        Normal function"
    Private Sub SetValues(_DataRow As DataRow)
        Try
            With _DataRow
                _SessionAutoID = .Item("SessionAutoID").ToString.Replace("'", "´")
                _MachineID = .Item("MachineID").ToString.Replace("'", "´")
                ' Assigned without conversion, so a DBNull here throws and skips every column
                ' after it.
                _SessionDateTime = .Item("SessionDateTime")
                _SectionAutoID = .Item("SectionAutoID").ToString.Replace("'", "´")
                _UserAutoID = .Item("UserAutoID").ToString.Replace("'", "´")
                _SalePointTitle = .Item("SalePointTitle").ToString.Replace("'", "´")
                _SalePointAlias = .Item("SalePointAlias").ToString.Replace("'", "´")
                _IsLocked = .Item("IsLocked")
                _SalePointStatusID = Val(.Item("SalePointStatusID"))
                _InvoiceTagAutoID = .Item("InvoiceTagAutoID").ToString.Replace("'", "´")
                _GuestName = .Item("GuestName").ToString.Replace("'", "´")
                _GuestCount = Val(.Item("GuestCount"))
                _GuestReferenceAutoID = .Item("GuestReferenceAutoID").ToString.Replace("'", "´")
                ' Val reads the leading number of the text, so "2" gives 2, and an empty or DBNull
                ' column, whose text is empty, gives 0.
                _SalePointTypeID = Val(.Item("SalePointTypeID").ToString)
                _DiscountValue = Val(.Item("DiscountValue").ToString)
                _DiscountTypeID = Val(.Item("DiscountTypeID").ToString)
                _SalePersonAutoID = .Item("SalePersonAutoID").ToString
            End With
        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Sub


    Private Sub ResetValues()
        Try
            ' The timestamp is fetched before any field is set, so if this call fails, every
            ' property keeps its type default.
            Dim TempDateTime As DateTime = DB.GetDateTime
            _SessionAutoID = Nothing
            _MachineID = Nothing
            _SessionDateTime = TempDateTime
            _SectionAutoID = Nothing
            _UserAutoID = Nothing
            _SalePointTitle = Nothing
            _SalePointAlias = Nothing
            _IsLocked = Nothing
            ' A new sale point starts as FREE, while its type is left at Nothing, which is the
            ' enum's zero value.
            _SalePointStatusID = SalePointView.SalePointStatus.FREE
            _InvoiceTagAutoID = Nothing
            _GuestName = Nothing
            _GuestCount = 0
            _GuestReferenceAutoID = Nothing
            _SalePointTypeID = Nothing
            _DiscountValue = 0
            _DiscountTypeID = 0
            _SalePersonAutoID = Nothing

        Catch Ex As Exception
            ShowError(Err)
        End Try
    End Sub


#End Region


End Class
