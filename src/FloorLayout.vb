Imports System.Data.OleDb
Imports LiveLineD20
Public Class FloorLayout
    Private _KeyAutoID As String
    Private _FloorLayoutAutoID As String
    Private _SectionAutoID As String
    Private _Layout As String
    Private _IsDeleted As Integer
    Public Property FloorLayoutAutoID() As String
        Get
            Return _FloorLayoutAutoID
        End Get
        Set(ByVal Value As String)
            _FloorLayoutAutoID = Value
        End Set
    End Property
    Public Property SectionAutoID() As String
        Get
            Return _SectionAutoID
        End Get
        Set(ByVal Value As String)
            _SectionAutoID = Value
        End Set
    End Property
    Public Property Layout() As String
        Get
            Return _Layout
        End Get
        Set(ByVal Value As String)
            _Layout = Value
        End Set
    End Property
    Public Property IsDeleted() As Integer
        Get
            Return _IsDeleted
        End Get
        Set(ByVal Value As Integer)
            _IsDeleted = Value
        End Set
    End Property
    Public Sub New(ByVal KeyAutoID As String)
        Try
            Dim dr As Common.DbDataReader
            Dim SQL As String = "SELECT TOP 1 * FROM tblFloorLayout WHERE SectionAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND IsDeleted=0"
            dr = DB.LoadDataReader(SQL)
            If dr.Read() Then
                SetValues(dr)
                dr.Close()
            Else
                dr.Close()
                Call ResetValues()
            End If
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Private Sub SetValues(ByVal _Reader As Common.DbDataReader)
        Try
            With _Reader
                _FloorLayoutAutoID = .Item("FloorLayoutAutoID").ToString.Replace("'", "´")
                _SectionAutoID = .Item("SectionAutoID").ToString.Replace("'", "´")
                _Layout = .Item("Layout").ToString.Replace("'", "´")
                _IsDeleted = .Item("IsDeleted")
            End With
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Private Sub ResetValues()
        Try
            _FloorLayoutAutoID = Nothing
            _SectionAutoID = Nothing
            _Layout = Nothing
            _IsDeleted = 0
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Public Sub Update()
        Try
            If Not _FloorLayoutAutoID = Nothing Then
                _FloorLayoutAutoID = _FloorLayoutAutoID.ToString.Replace("'", "´")
            End If
            If Not _SectionAutoID = Nothing Then
                _SectionAutoID = _SectionAutoID.ToString.Replace("'", "´")
            End If
            If Not _Layout = Nothing Then
                _Layout = _Layout.ToString.Replace("'", "´")
            End If
            Dim SQL As String = Nothing
            If _FloorLayoutAutoID = Nothing Then
                _FloorLayoutAutoID = System.Guid.NewGuid.ToString()
                SQL = "INSERT INTO [tblFloorLayout](FloorLayoutAutoID,SectionAutoID,Layout,IsDeleted) VALUES(" & _
                    "'" & _FloorLayoutAutoID & "'" & _
                    ",'" & _SectionAutoID & "'" & _
                    ",'" & _Layout & "'" & _
                    "," & _IsDeleted & _
                    ")"
            Else
                SQL = "UPDATE [tblFloorLayout] SET " & _
                    "FloorLayoutAutoID='" & _FloorLayoutAutoID & "'" & _
                    ",SectionAutoID='" & _SectionAutoID & "'" & _
                    ",Layout='" & _Layout & "'" & _
                    ",IsDeleted=" & _IsDeleted & _
                    " WHERE FloorLayoutAutoID = '" & _FloorLayoutAutoID & "'"
            End If
            DB.Execute(SQL)
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Public Sub Delete(ByVal KeyAutoID As String)
        Dim SQL As String = "UPDATE tblFloorLayout SET IsDeleted=1 WHERE SectionAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DB.Execute(SQL)
    End Sub
End Class
