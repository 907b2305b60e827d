''' <summary>
''' Holds a read-only snapshot of one sale point's session: its identifiers, title and alias, lock
''' and status, guest details, discount and sale person. The constructor copies a DataRow's columns
''' into private fields through SetValues, or fills defaults through ResetValues when no row is
''' given. Nothing after construction writes the fields; every property only returns its field. An
''' error in either path is shown through ShowError and swallowed, so the object may be left partly
''' filled.
''' </summary>
Public Class POS2SalePoint
    ' Properties
    Public ReadOnly Property SessionAutoID() As String
        Get
            Return _SessionAutoID
        End Get
    End Property

    Public ReadOnly Property MachineID() As String
        Get
            Return _MachineID
        End Get
    End Property

    Public ReadOnly Property SessionDateTime() As Date
        Get
            Return _SessionDateTime
        End Get
    End Property

    Public ReadOnly Property SectionAutoID() As String
        Get
            Return _SectionAutoID
        End Get
    End Property

    Public ReadOnly Property UserAutoID() As String
        Get
            Return _UserAutoID
        End Get
    End Property

    Public ReadOnly Property SalePointTitle() As String
        Get
            Return _SalePointTitle
        End Get
    End Property

    Public ReadOnly Property SalePointAlias() As String
        Get
            Return _SalePointAlias
        End Get
    End Property

    Public ReadOnly Property IsLocked() As Boolean
        Get
            Return _IsLocked
        End Get
    End Property

    Public ReadOnly Property SalePointStatusID() As POS2SalePointView.SalePointStatus
        Get
            Return _SalePointStatusID
        End Get
    End Property

    Public ReadOnly Property InvoiceTagAutoID() As String
        Get
            Return _InvoiceTagAutoID
        End Get
    End Property

    Public ReadOnly Property GuestName() As String
        Get
            Return _GuestName
        End Get
    End Property

    Public ReadOnly Property GuestCount() As Integer
        Get
            Return _GuestCount
        End Get
    End Property

    Public ReadOnly Property GuestReferenceAutoID() As String
        Get
            Return _GuestReferenceAutoID
        End Get
    End Property

    Public ReadOnly Property SalePointTypeID() As POS2SalePointView.SalePointType
        Get
            Return _SalePointTypeID
        End Get
    End Property

    Public ReadOnly Property DiscountValue() As Double
        Get
            Return _DiscountValue
        End Get
    End Property

    Public ReadOnly Property DiscountTypeID() As Integer
        Get
            Return _DiscountTypeID
        End Get
    End Property

    Public ReadOnly Property SalePersonAutoID() As String
        Get
            Return _SalePersonAutoID
        End Get
    End Property

    ' Methods
    Public Sub New(ByVal SalePointRow As DataRow)
        Call MyBase.New()
        ' A Nothing row gives a free, unlocked sale point with no guests and no discount, dated by
        ' the database clock.
        If SalePointRow Is Nothing Then
            Call Me.ResetValues()
        Else
            Call Me.SetValues(SalePointRow)
        End If
    End Sub

    ''' <summary>
    ''' Every column named here must exist in the row, or Item throws and the Catch below runs.
    ''' </summary>
    Private Sub SetValues(ByVal _DataRow As DataRow)
        Dim _Exception As Exception
        Try
            With _DataRow
                ' Text columns use ToString, so a DBNull cell becomes an empty string here, while
                ' ResetValues leaves the same fields as Nothing. Each apostrophe becomes an acute
                ' accent, so "O'Brien" is stored as "O´Brien".
                Me._SessionAutoID = .Item("SessionAutoID").ToString.Replace("'", "´")
                Me._MachineID = .Item("MachineID").ToString.Replace("'", "´")
                ' CDate and CBool throw on a DBNull cell, which stops the copy and leaves every
                ' later field at its type default.
                Me._SessionDateTime = CDate(.Item("SessionDateTime"))
                Me._SectionAutoID = .Item("SectionAutoID").ToString.Replace("'", "´")
                Me._UserAutoID = .Item("UserAutoID").ToString.Replace("'", "´")
                Me._SalePointTitle = .Item("SalePointTitle").ToString.Replace("'", "´")
                Me._SalePointAlias = .Item("SalePointAlias").ToString.Replace("'", "´")
                Me._IsLocked = CBool(.Item("IsLocked"))
                ' Val reads only the leading number and gives 0 for empty or non-numeric text, so
                ' "2" becomes 2 and "" becomes 0. The result is cast to the enum without checking
                ' that it names a member.
                Me._SalePointStatusID = CType(CInt(Val(.Item("SalePointStatusID"))), POS2SalePointView.SalePointStatus)
                Me._InvoiceTagAutoID = .Item("InvoiceTagAutoID").ToString.Replace("'", "´")
                Me._GuestName = .Item("GuestName").ToString.Replace("'", "´")
                ' CInt rounds Val's Double, so "4.7" becomes 5 guests, while "4.5" becomes 4
                ' because of banker's rounding.
                Me._GuestCount = CInt(Val(.Item("GuestCount")))
                Me._GuestReferenceAutoID = .Item("GuestReferenceAutoID").ToString.Replace("'", "´")
                Me._SalePointTypeID = CType(CInt(Val(.Item("SalePointTypeID").ToString)), POS2SalePointView.SalePointType)
                Me._DiscountValue = Val(.Item("DiscountValue").ToString)
                Me._DiscountTypeID = CInt(Val(.Item("DiscountTypeID").ToString))
                Me._SalePersonAutoID = .Item("SalePersonAutoID").ToString
            End With
        Catch _Exception
            ' The error is reported and the constructor still returns normally, with the fields
            ' before the failing column filled and the rest at their defaults.
            LiveLineD20.LiveLine20Functions.ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' These are the defaults used when the constructor gets no row.
    ''' </summary>
    Private Sub ResetValues()
        Dim _Exception As Exception
        Try
            ' The date is fetched first, so if this call fails, no field is set and every field
            ' keeps its type default, including the minimum Date.
            Dim _DateTime As Date = LiveLineD20.DLLObjects.DB.GetDateTime
            Me._SessionAutoID = Nothing
            Me._MachineID = Nothing
            Me._SessionDateTime = _DateTime
            Me._SectionAutoID = Nothing
            Me._UserAutoID = Nothing
            Me._SalePointTitle = Nothing
            Me._SalePointAlias = Nothing
            Me._IsLocked = False
            Me._SalePointStatusID = POS2SalePointView.SalePointStatus.FREE
            Me._InvoiceTagAutoID = Nothing
            Me._GuestName = Nothing
            Me._GuestCount = 0
            Me._GuestReferenceAutoID = Nothing
            ' Type 0 is set by value, whether or not the enum names a member for it.
            Me._SalePointTypeID = CType(0, POS2SalePointView.SalePointType)
            Me._DiscountValue = 0
            Me._DiscountTypeID = 0
            Me._SalePersonAutoID = Nothing
        Catch _Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err())
        End Try
    End Sub

    ' Fields
    Private _SessionAutoID As String
    Private _MachineID As String
    Private _SessionDateTime As Date
    Private _SectionAutoID As String
    Private _UserAutoID As String
    Private _SalePointTitle As String
    Private _SalePointAlias As String
    Private _IsLocked As Boolean
    Private _SalePointStatusID As POS2SalePointView.SalePointStatus
    Private _InvoiceTagAutoID As String
    Private _GuestName As String
    Private _GuestCount As Integer
    Private _GuestReferenceAutoID As String
    Private _SalePointTypeID As POS2SalePointView.SalePointType
    ''' <summary>
    ''' This is the raw parsed number with no rounding. How it applies depends on _DiscountTypeID,
    ''' which this class stores but does not interpret.
    ''' </summary>
    Private _DiscountValue As Double
    Private _DiscountTypeID As Integer
    Private _SalePersonAutoID As String
End Class
