Option Strict Off
Option Explicit On
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

Public Class ParcelTag
    Private _KeyAutoID As String
#Region "Properties"
    Public Property ParcelTagAutoID As String
    Public Property BatchAutoID As String
    Public Property SalePoints As String
    Public Property Name As String
    Public Property Address As String
    Public Property Phone As String
    Public Property SalesAgentAutoID As String
    Public Property ScheduleDate As Date
    Public Property ScheduleTime As Date
    Public Property OrderDateTime As Date
    Public Property Narration As String
    Public Property TransactionStatusID As Integer
    Public Property UserAutoID As String
    Public Property IsDeleted As Integer
#End Region
    Private Sub SetValues(ByVal _Reader As Common.DbDataReader)
        Try

            With _Reader
                _ParcelTagAutoID = .Item("ParcelTagAutoID").ToString.Replace("'", "´")
                _BatchAutoID = .Item("SessionAutoID").ToString.Replace("'", "´")
                _SalePoints = .Item("SalePoints").ToString.Replace("'", "´")
                _Name = .Item("Name").ToString.Replace("'", "´")
                _Address = .Item("Address").ToString.Replace("'", "´")
                _Phone = .Item("Phone").ToString.Replace("'", "´")
                _SalesAgentAutoID = .Item("SalesAgentAutoID").ToString.Replace("'", "´")
                _ScheduleDate = .Item("ScheduleDate")
                _ScheduleTime = .Item("ScheduleTime")
                _OrderDateTime = .Item("OrderDateTime")
                _Narration = .Item("Narration").ToString.Replace("'", "´")
                _TransactionStatusID = Val(.Item("TransactionStatusID"))
                _UserAutoID = .Item("UserAutoID").ToString.Replace("'", "´")
                _IsDeleted = .Item("IsDeleted")
            End With
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Private Sub ResetValues()
        Try
            Dim _dblDate As Date = DB.GetDateTime(0)
            _ParcelTagAutoID = Nothing
            _BatchAutoID = Nothing
            _SalePoints = Nothing
            _Name = Nothing
            _Address = Nothing
            _Phone = Nothing
            _SalesAgentAutoID = Nothing
            _ScheduleDate = _dblDate
            _ScheduleTime = _dblDate
            _OrderDateTime = _dblDate
            _Narration = Nothing
            _TransactionStatusID = Nothing
            _UserAutoID = Nothing
            _IsDeleted = Nothing
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Sub New(ByVal KeyAutoID As String)
        Try
            Dim _SQL As String = "SELECT TOP 1 * FROM tblParcelTag WHERE ParcelTagAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND IsDeleted=0"
            Dim _Reader As Common.DbDataReader = DB.LoadDataReader(_SQL)
            If _Reader.Read Then
                SetValues(_Reader)
                _Reader.Close()
            Else
                _Reader.Close()
                ResetValues()
            End If
        Catch ex As Exception
            ShowError(Err())

        End Try
    End Sub
    Public Sub Update()
        Dim _IsNew As Boolean = False
        Try
            If Not _ParcelTagAutoID = Nothing Then _ParcelTagAutoID = _ParcelTagAutoID.ToString.Replace("'", "´")
            If Not _BatchAutoID = Nothing Then _BatchAutoID = _BatchAutoID.ToString.Replace("'", "´")
            If Not _SalePoints = Nothing Then _SalePoints = _SalePoints.ToString.Replace("'", "´")
            If Not _Name = Nothing Then _Name = _Name.ToString.Replace("'", "´")
            If Not _Address = Nothing Then _Address = _Address.ToString.Replace("'", "´")
            If Not _Phone = Nothing Then _Phone = _Phone.ToString.Replace("'", "´")
            If Not _SalesAgentAutoID = Nothing Then _SalesAgentAutoID = _SalesAgentAutoID.ToString.Replace("'", "´")
            If Not _Narration = Nothing Then _Narration = _Narration.ToString.Replace("'", "´")
            If Not _UserAutoID = Nothing Then _UserAutoID = _UserAutoID.ToString.Replace("'", "´")

            Dim _SQL As String = Nothing
            If _ParcelTagAutoID = Nothing Then
                _ParcelTagAutoID = System.Guid.NewGuid.ToString()
                _IsNew = True
                _SQL = "INSERT INTO [tblParcelTag](ParcelTagAutoID,SessionAutoID,SalePoints,Name,Address,Phone,SalesAgentAutoID,ScheduleDate,ScheduleTime,OrderDateTime,Narration,TransactionStatusID,UserAutoID,IsDeleted) VALUES('" & _ParcelTagAutoID & "','" & _BatchAutoID & "','" & _SalePoints & "','" & _Name & "','" & _Address & "','" & _Phone & "','" & _SalesAgentAutoID & "','" & Format(_ScheduleDate, "dd-MMM-yyyy HH:mm:ss") & "','" & Format(_ScheduleTime, "dd-MMM-yyyy HH:mm:ss") & "','" & Format(_OrderDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _Narration & "'," & _TransactionStatusID & ",'" & _UserAutoID & "'," & _IsDeleted & ")"
            Else
                _SQL = "UPDATE [tblParcelTag] SET ParcelTagAutoID='" & _ParcelTagAutoID & "',SessionAutoID='" & _BatchAutoID & "',SalePoints='" & _SalePoints & "',Name='" & _Name & "',Address='" & _Address & "',Phone='" & _Phone & "',SalesAgentAutoID='" & _SalesAgentAutoID & "',ScheduleDate='" & Format(_ScheduleDate, "dd-MMM-yyyy HH:mm:ss") & "',ScheduleTime='" & Format(_ScheduleTime, "dd-MMM-yyyy HH:mm:ss") & "',OrderDateTime='" & Format(_OrderDateTime, "dd-MMM-yyyy HH:mm:ss") & "',Narration='" & _Narration & "',TransactionStatusID=" & _TransactionStatusID & ",UserAutoID='" & _UserAutoID & "',IsDeleted=" & _IsDeleted & " WHERE ParcelTagAutoID = '" & _ParcelTagAutoID & "'"
            End If
            DB.Execute(_SQL)
        Catch ex As Exception
            If _IsNew Then _ParcelTagAutoID = Nothing
            ShowError(Err())

        End Try
    End Sub
    Public Sub Delete(ByVal KeyAutoID As String)
        Dim _SQL As String = "UPDATE tblParcelTag SET IsDeleted=1 WHERE ParcelTagAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DB.Execute(_SQL)
    End Sub
End Class
