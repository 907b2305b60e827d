' Loads, saves and soft-deletes one row of tblPermitInformation through the shared DB helper,
' building each SQL statement as text. The constructor reads the active row for a key into the
' public properties, or fills in defaults when no row is found. Callers then change properties and
' call Update, which inserts when no ID is held and updates otherwise. Delete flags a row by key
' instead of removing it, and the constructor's query skips flagged rows.
Option Explicit On

Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects
Imports System.Data.OleDb
Imports System.Math

Public Class PermitInformation

    Public Property PermitInformationAutoID As String
    Public Property PermitNumber As String
    Public Property PermitHolderName As String
    Public Property ExpiryDate As Date
    Public Property IsDeleted As Integer

    Private _KeyAutoID As String

    Public Sub New(ByVal KeyAutoID As String)

        Try

            Dim _sql As String
            Dim _Reader As Common.DbDataReader

            ' Quotes in the key are doubled so it stays inside the SQL string literal, and rows
            ' whose IsDeleted is not 0 are excluded, so a soft-deleted key loads as if it were
            ' absent.
            _sql = "SELECT TOP 1 * FROM tblPermitInformation WHERE PermitInformationAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND IsDeleted=0"
            _Reader = DB.LoadDataReader(_sql)

            ' A missing row leaves the object in its reset state with a Nothing ID, so a later
            ' Update inserts instead of updating.
            If _Reader.Read = True Then

                SetValues(_Reader)
                _Reader.Close()

            Else

                _Reader.Close()
                ResetValues()

            End If


        Catch ex As Exception

            ' On failure the error is reported and the properties keep whatever had been assigned
            ' so far.
            ShowError(Err)

        End Try

    End Sub

    Private Sub SetValues(ByVal _Reader As Common.DbDataReader)

        Try

            With _Reader
                ' Straight apostrophes in the text columns become the acute accent, as Update
                ' does, so the values can be put into SQL text later.
                PermitInformationAutoID = .Item("PermitInformationAutoID").ToString.Replace("'", "´")
                PermitNumber = .Item("PermitNumber").ToString.Replace("'", "´")
                PermitHolderName = .Item("PermitHolderName").ToString.Replace("'", "´")
                ExpiryDate = .Item("ExpiryDate")
                IsDeleted = .Item("IsDeleted")
            End With

        Catch ex As Exception

            ShowError(Err)

        End Try

    End Sub

    Private Sub ResetValues()

        Try

            Dim pDate As Date = DB.GetDateTime
            PermitInformationAutoID = Nothing
            PermitNumber = Nothing
            PermitHolderName = Nothing
            ExpiryDate = pDate
            IsDeleted = 0

        Catch ex As Exception

            ShowError(Err)

        End Try

    End Sub

    Public Sub Update()

        Try

            ' Values set by callers may contain straight apostrophes, so they are swapped here
            ' before being embedded in the statement.
            If PermitInformationAutoID <> Nothing Then PermitInformationAutoID = PermitInformationAutoID.ToString.Replace("'", "´")
            If PermitNumber <> Nothing Then PermitNumber = PermitNumber.ToString.Replace("'", "´")
            If PermitHolderName <> Nothing Then PermitHolderName = PermitHolderName.ToString.Replace("'", "´")
            Dim _sql As String = Nothing
            Dim _NewAutoID As String = Nothing

            If PermitInformationAutoID = Nothing Then

                ' The fresh GUID is held separately and copied into the property only after
                ' Execute succeeds, so a failed insert leaves the object still marked as new.
                _NewAutoID = Guid.NewGuid.ToString
                _sql = "INSERT INTO [tblPermitInformation](PermitInformationAutoID,PermitNumber,PermitHolderName,ExpiryDate,IsDeleted) VALUES('" &
                          _NewAutoID & "','" &
                          PermitNumber & "','" &
                          PermitHolderName & "','" &
                          Format(ExpiryDate, "dd-MMM-yyyy HH:mm:ss") & "'," &
                          IsDeleted & ")"

            Else


                _sql = "UPDATE [tblPermitInformation] SET PermitInformationAutoID='" & PermitInformationAutoID & "'," &
                                                        "PermitNumber='" & PermitNumber & "'," &
                                                        "PermitHolderName='" & PermitHolderName & "'," &
                                                        "ExpiryDate='" & Format(ExpiryDate, "dd-MMM-yyyy HH:mm:ss") & "'," &
                                                        "IsDeleted=" & IsDeleted &
                       " WHERE PermitInformationAutoID = '" & PermitInformationAutoID & "'"

            End If
            DB.Execute(_sql)
            If _NewAutoID <> Nothing Then PermitInformationAutoID = _NewAutoID


        Catch ex As Exception

            ' Unlike in the constructor, failures here are rethrown to the caller.
            Throw

        End Try

    End Sub

    Public Sub Delete(KeyAutoID As String)

        ' The row stays in the table with IsDeleted=1, and this object's own properties are not
        ' changed.
        Dim _sql As String = "UPDATE tblPermitInformation SET IsDeleted=1 WHERE PermitInformationAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DB.Execute(_sql)

    End Sub

End Class
