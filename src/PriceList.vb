' Loads, saves and soft-deletes one row of tblPriceList: a titled price list with activation and
' expiry dates, a start and end time, a weekday text and several integer flags. The constructor
' reads the active row for a key or falls back to defaults. Update inserts under a new GUID when
' no ID is held, and otherwise rewrites every column it writes. Delete sets IsDeleted=1. All SQL
' is built as text, with apostrophes turned into acute accents or doubled before they reach a
' literal.
Option Explicit On

Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects
Imports System.Data.OleDb
Imports System.Math

Public Class PriceList

    Public Property PriceListAutoID As String
    Public Property PriceListTitleID As Integer
    Public Property PriceListTitle As String
    Public Property ActivationDate As Date
    Public Property ExpiryDate As Date
    Public Property StartTime As Date
    Public Property EndTime As Date
    Public Property WeekDays As String

    ''' <summary>
    ''' IsDefault exposes this integer as a Boolean. VB converts True to -1 and False to 0 on
    ''' assignment, and any nonzero stored value reads back as True. Update writes the raw integer,
    ''' so a value set through the property saves as -1, while a value loaded from the row saves as
    ''' it was read, for example 1.
    ''' </summary>
    Private _IsDefault As Integer
    Public Property IsDefault As Boolean
        Get
            Return _IsDefault
        End Get
        Set(value As Boolean)
            _IsDefault = value
        End Set
    End Property

    Public Property IsForce As Integer
    Public Property IsPause As Integer
    Public Property IsSystemDefined As Integer
    Public Property IsDeleted As Integer

    Private _KeyAutoID As String

    Public Sub New(ByVal KeyAutoID As String)

        Try

            Dim _sql As String
            Dim _Reader As Common.DbDataReader

            ' Only rows with IsDeleted=0 match, and quotes in the key are doubled to stay inside
            ' the literal. When nothing matches, the properties are reset to defaults.
            _sql = "SELECT TOP 1 * FROM tblPriceList WHERE PriceListAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND IsDeleted=0"
            _Reader = DB.LoadDataReader(_sql)

            If _Reader.Read = True Then

                SetValues(_Reader)
                _Reader.Close()

            Else

                _Reader.Close()
                ResetValues()

            End If


        Catch ex As Exception

            ShowError(Err)

        End Try

    End Sub

    Private Sub SetValues(ByVal _Reader As Common.DbDataReader)

        Try

            With _Reader
                PriceListAutoID = .Item("PriceListAutoID").ToString.Replace("'", "´")
                ' Val reads the leading numeric part of the column value and CInt rounds it to an
                ' integer. Neither the INSERT nor the UPDATE in Update writes this column back.
                PriceListTitleID = CInt(Val(.Item("PriceListTitleID")))
                PriceListTitle = .Item("PriceListTitle").ToString.Replace("'", "´")
                ActivationDate = .Item("ActivationDate")
                ExpiryDate = .Item("ExpiryDate")
                StartTime = .Item("StartTime")
                EndTime = .Item("EndTime")
                WeekDays = .Item("WeekDays").ToString.Replace("'", "´")
                _IsDefault = .Item("IsDefault")
                IsForce = .Item("IsForce")
                IsPause = .Item("IsPause")
                IsSystemDefined = .Item("IsSystemDefined")
                IsDeleted = .Item("IsDeleted")
            End With

        Catch ex As Exception

            ShowError(Err)

        End Try

    End Sub

    Private Sub ResetValues()

        Try

            ' All four date and time properties default to the single value DB.GetDateTime
            ' returns, and assigning Nothing to IsDefault gives False, stored as 0.
            Dim pDate As Date = DB.GetDateTime
            PriceListAutoID = Nothing
            PriceListTitleID = 0
            PriceListTitle = Nothing
            ActivationDate = pDate
            ExpiryDate = pDate
            StartTime = pDate
            EndTime = pDate
            WeekDays = Nothing
            IsDefault = Nothing
            IsForce = 0
            IsPause = 0
            IsSystemDefined = 0
            IsDeleted = 0

        Catch ex As Exception

            ShowError(Err)

        End Try

    End Sub

    Public Sub Update()

        Try

            If PriceListAutoID <> Nothing Then PriceListAutoID = PriceListAutoID.ToString.Replace("'", "´")
            If PriceListTitle <> Nothing Then PriceListTitle = PriceListTitle.ToString.Replace("'", "´")
            If WeekDays <> Nothing Then WeekDays = WeekDays.ToString.Replace("'", "´")
            Dim _sql As String = Nothing

            ' The new GUID is assigned before Execute runs, so if the insert fails the object
            ' still holds that ID and the next Update takes the UPDATE branch.
            If PriceListAutoID = Nothing Then

                PriceListAutoID = Guid.NewGuid.ToString
                _sql = "INSERT INTO [tblPriceList](PriceListAutoID,PriceListTitle,ActivationDate,ExpiryDate,StartTime,EndTime,WeekDays,IsDefault,IsForce,IsPause,IsSystemDefined,IsDeleted) VALUES('" &
                          PriceListAutoID & "','" &
                          PriceListTitle & "','" &
                          Format(ActivationDate, "dd-MMM-yyyy HH:mm:ss") & "','" &
                          Format(ExpiryDate, "dd-MMM-yyyy HH:mm:ss") & "','" &
                          Format(StartTime, "dd-MMM-yyyy HH:mm:ss") & "','" &
                          Format(EndTime, "dd-MMM-yyyy HH:mm:ss") & "','" &
                          WeekDays & "'," &
                          _IsDefault & "," &
                          IsForce & "," &
                          IsPause & "," &
                          IsSystemDefined & "," &
                          IsDeleted & ")"

            Else


                _sql = "UPDATE [tblPriceList] SET PriceListAutoID='" & PriceListAutoID & "'," &
                                                        "PriceListTitle='" & PriceListTitle & "'," &
                                                        "ActivationDate='" & Format(ActivationDate, "dd-MMM-yyyy HH:mm:ss") & "'," &
                                                        "ExpiryDate='" & Format(ExpiryDate, "dd-MMM-yyyy HH:mm:ss") & "'," &
                                                        "StartTime='" & Format(StartTime, "dd-MMM-yyyy HH:mm:ss") & "'," &
                                                        "EndTime='" & Format(EndTime, "dd-MMM-yyyy HH:mm:ss") & "'," &
                                                        "WeekDays='" & WeekDays & "'," &
                                                        "IsDefault=" & _IsDefault & "," &
                                                        "IsForce=" & IsForce & "," &
                                                        "IsPause=" & IsPause & "," &
                                                        "IsSystemDefined=" & IsSystemDefined & "," &
                                                        "IsDeleted=" & IsDeleted &
                       " WHERE PriceListAutoID = '" & PriceListAutoID & "'"

            End If
            DB.Execute(_sql)


        Catch ex As Exception

            ' Errors are reported through ShowError and not rethrown, so a caller cannot tell from
            ' Update whether the save happened.
            ShowError(Err)

        End Try

    End Sub

    Public Sub Delete(KeyAutoID As String)

        ' Marks the row deleted by key without touching this object's properties, and after this
        ' the constructor no longer finds that row.
        Dim _sql As String = "UPDATE tblPriceList SET IsDeleted=1 WHERE PriceListAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DB.Execute(_sql)

    End Sub

End Class
