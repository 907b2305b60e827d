' Stand-in for the outside accounts library (AccountsLib). Written from its one caller,
' src/PaymentSettlement.vb: a credit settlement is posted as a voucher of the customer's account,
' and unsettling the bill deletes the voucher again by its control reference (the SettlementAutoID).
' The vouchers are rows of this library's own table AL_Voucher in the DordeRo database
' (src/Database/04-settlement.sql), reached through the framework's DB.
Imports LiveLineD20.DLLObjects

Public Class AccountsLib

    Public Enum VoucherType
        JV = 1
    End Enum

    Public Enum VoucherTag
        SYSTEM = 1
    End Enum

    Public Enum PayMode
        CREDIT = 2
    End Enum

    Private ReadOnly _AccountAutoID As String
    Private ReadOnly _YearID As Integer

    ''' <summary>The books of one account for one accounting year.</summary>
    Public Sub New(ByVal AccountAutoID As String, ByVal YearID As Integer)
        _AccountAutoID = AccountAutoID
        _YearID = YearID
    End Sub

    ''' <summary>The books of one accounting year.</summary>
    Public Sub New(ByVal YearID As Integer)
        _YearID = YearID
    End Sub

    ''' <summary>
    ''' Posts a voucher of Amount to the account and returns its key. VoucherNumber 0 takes the
    ''' next number of the year and type. ShowVoucher would open the voucher in the real library;
    ''' the stand-in shows nothing.
    ''' </summary>
    Public Function AddVoucher(ByVal AccountAutoID As String, ByVal Type As VoucherType, ByVal VoucherDate As Date, ByVal Amount As Double, ByVal Narration As String,
                               ByVal VoucherNumber As Integer, ByVal Tag As VoucherTag, ByVal Mode As PayMode, ByVal ShowVoucher As Boolean, ByVal ControlReferenceID As String) As String
        If String.IsNullOrEmpty(AccountAutoID) Then AccountAutoID = _AccountAutoID
        If String.IsNullOrEmpty(AccountAutoID) Then Throw New ArgumentException("A voucher needs an account.")
        If VoucherNumber = 0 Then
            VoucherNumber = CInt(Val(DB.Scalar("SELECT COALESCE(MAX(VoucherNumber),0)+1 FROM AL_Voucher WHERE YearID=@p0 AND VoucherTypeID=@p1", _YearID, CInt(Type))))
        End If
        Dim VoucherAutoID As String = Guid.NewGuid.ToString
        DB.Run("INSERT INTO AL_Voucher (VoucherAutoID,YearID,VoucherTypeID,VoucherNumber,VoucherDate,AccountAutoID,Amount,Narration,VoucherTagID,PayModeID,ControlReferenceID,UserAutoID,IsDeleted)" &
               " VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,0)",
               VoucherAutoID, _YearID, CInt(Type), VoucherNumber, VoucherDate, AccountAutoID, Amount, If(Narration, ""), CInt(Tag), CInt(Mode), ControlReferenceID, CurrentUser.UserInfoAutoID)
        Return VoucherAutoID
    End Function

    ''' <summary>Deletes the vouchers that a document (here a settlement) posted; the number deleted.</summary>
    Public Function DeleteUsingControlReferenceID(ByVal ControlReferenceID As String) As Integer
        Return DB.Run("DELETE FROM AL_Voucher WHERE ControlReferenceID=@p0", ControlReferenceID)
    End Function

    ''' <summary>The account's vouchers by date, with the running balance.</summary>
    Public Shared Function GetLedger(ByVal AccountAutoID As String) As DataTable
        Return DB.Query("SELECT VoucherDate, VoucherNumber, Narration, Amount, SUM(Amount) OVER (ORDER BY VoucherDate, VoucherNumber) AS Balance" &
                        " FROM AL_Voucher WHERE IsDeleted=0 AND AccountAutoID=@p0 ORDER BY VoucherDate, VoucherNumber", AccountAutoID)
    End Function

End Class
