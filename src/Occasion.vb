Option Strict Off
Option Explicit On
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

Public Class Occasion
    Private _KeyAutoID As String
    Public Property OccasionAutoID As String
#Region "Properties"
    Public Property ContactManagerAutoID As String
    Public Property OccasionTypeID As Integer
    Public Property OccasionTitle As String
    Public Property OccasionDescription As String
    Public Property OccasionDateAndTime As Date
    Public Property OccasionTime As Date
    Public Property IsDeleted As Integer
#End Region
    Private Sub SetValues(ByVal _Reader As Common.DbDataReader)
        Try

            With _Reader
                _OccasionAutoID = .Item("OccasionAutoID").ToString.Replace("'", "´")
                _ContactManagerAutoID = .Item("ContactManagerAutoID").ToString.Replace("'", "´")
                _OccasionTypeID = Val(.Item("OccasionTypeID"))
                _OccasionTitle = .Item("OccasionTitle").ToString.Replace("'", "´")
                _OccasionDescription = .Item("OccasionDescription").ToString.Replace("'", "´")
                _OccasionDateAndTime = .Item("OccasionDateAndTime")
                _OccasionTime = .Item("OccasionTime")
                _IsDeleted = .Item("IsDeleted")
            End With
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Private Sub ResetValues()
        Try
            Dim _dblDate As Date = DB.GetDateTime(0)
            _OccasionAutoID = Nothing
            _ContactManagerAutoID = Nothing
            _OccasionTypeID = Nothing
            _OccasionTitle = Nothing
            _OccasionDescription = Nothing
            _OccasionDateAndTime = _dblDate
            _OccasionTime = _dblDate
            _IsDeleted = Nothing
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Sub New(ByVal KeyAutoID As String)
        Try
            Dim _SQL As String = "SELECT TOP 1 * FROM tblOccasion WHERE OccasionAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND IsDeleted=0"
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
        Try
            If Not _OccasionAutoID = Nothing Then _OccasionAutoID = _OccasionAutoID.ToString.Replace("'", "´")
            If Not _ContactManagerAutoID = Nothing Then _ContactManagerAutoID = _ContactManagerAutoID.ToString.Replace("'", "´")
            If Not _OccasionTitle = Nothing Then _OccasionTitle = _OccasionTitle.ToString.Replace("'", "´")
            If Not _OccasionDescription = Nothing Then _OccasionDescription = _OccasionDescription.ToString.Replace("'", "´")

            Dim _SQL As String = Nothing
            If _OccasionAutoID = Nothing Then
                _OccasionAutoID = System.Guid.NewGuid.ToString()
                _SQL = "INSERT INTO [tblOccasion](OccasionAutoID,ContactManagerAutoID,OccasionTypeID,OccasionTitle,OccasionDescription,OccasionDateAndTime,OccasionTime,IsDeleted) VALUES('" & _OccasionAutoID & "','" & _ContactManagerAutoID & "'," & _OccasionTypeID & ",'" & _OccasionTitle & "','" & _OccasionDescription & "','" & Format(_OccasionDateAndTime, "dd-MMM-yyyy HH:mm:ss") & "','" & Format(_OccasionTime, "dd-MMM-yyyy HH:mm:ss") & "'," & _IsDeleted & ")"
            Else
                _SQL = "UPDATE [tblOccasion] SET OccasionAutoID='" & _OccasionAutoID & "',ContactManagerAutoID='" & _ContactManagerAutoID & "',OccasionTypeID=" & _OccasionTypeID & ",OccasionTitle='" & _OccasionTitle & "',OccasionDescription='" & _OccasionDescription & "',OccasionDateAndTime='" & Format(_OccasionDateAndTime, "dd-MMM-yyyy HH:mm:ss") & "',OccasionTime='" & Format(_OccasionTime, "HH:mm:ss") & "',IsDeleted=" & _IsDeleted & " WHERE OccasionAutoID = '" & _OccasionAutoID & "'"
            End If
            DB.Execute(_SQL)
        Catch ex As Exception
            ShowError(Err())

        End Try
    End Sub
    Public Sub Delete(ByVal KeyAutoID As String)
        Dim _SQL As String = "UPDATE tblOccasion SET IsDeleted=1 WHERE OccasionAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DB.Execute(_SQL)
    End Sub
End Class
