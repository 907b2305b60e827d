' Loads one settings row from tblSettingsL by key, keeps its columns in private fields exposed as
' properties, and writes them back. The constructor queries the non-deleted row for the key: if
' one is found, SetValues copies its columns in; otherwise ResetValues fills defaults and leaves
' the row id empty. The key passed to the constructor is always kept in _MACAddress. A later
' Update therefore inserts a new row under that key when the id is empty, and rewrites the
' existing row when it is not. Delete only flags a row as deleted, and all SQL text is built by
' concatenation and run through DB.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

Public Class LocalSettings
    Private _KeyAutoID As String
    Private _SettingLAutoID As String
    Private _ComputerName As String
    Private _Sound As Integer
    Private _TouchScreenMode As Integer
    Private _ShowCategory As Integer
    Private _QuickPrint As Integer
    Private _StartUpID As Integer
    Private _DefaultItemQuantity As Double
    Private _DefaultLocationAutoID As String
    Private _MyCheckSum As String
    ''' <summary>
    ''' Holds the key given to the constructor, whether or not a row was found; Update uses it as
    ''' the new SettingLAutoID when inserting.
    ''' </summary>
    Private _MACAddress As String = Nothing
    Private _BrowserPrinting As Integer = Nothing
    Private _ClassicSectionAutoID As String = Nothing
    Private _POSModeID As AppEnums.POSMODE
    Private _IsDeleted As Integer
#Region "Public Properties"
    ''' <summary>
    ''' Empty after ResetValues; Update treats an empty value as "no row yet" and inserts instead of
    ''' updating.
    ''' </summary>
    Public Property SettingLAutoID() As String
        Get
            Return _SettingLAutoID
        End Get
        Set(ByVal value As String)
            _SettingLAutoID = value
        End Set
    End Property
    Public Property ComputerName() As String
        Get
            Return _ComputerName
        End Get
        Set(ByVal value As String)
            _ComputerName = value
        End Set
    End Property
    Public Property Sound() As Integer
        Get
            Return _Sound
        End Get
        Set(ByVal value As Integer)
            _Sound = value
        End Set
    End Property
    Public Property TouchScreenMode() As Integer
        Get
            Return _TouchScreenMode
        End Get
        Set(ByVal value As Integer)
            _TouchScreenMode = value
        End Set
    End Property
    Public Property ShowCategory() As Integer
        Get
            Return _ShowCategory
        End Get
        Set(ByVal value As Integer)
            _ShowCategory = value
        End Set
    End Property
    ''' <summary>
    ''' After ResetValues this holds -1, because the Boolean True converts to -1 when stored in an
    ''' Integer.
    ''' </summary>
    Public Property QuickPrint() As Integer
        Get
            Return _QuickPrint
        End Get
        Set(ByVal value As Integer)
            _QuickPrint = value
        End Set
    End Property
    Public Property StartUpID() As Integer
        Get
            Return _StartUpID
        End Get
        Set(ByVal value As Integer)
            _StartUpID = value
        End Set
    End Property
    Public Property DefaultItemQuantity() As Double
        Get
            Return _DefaultItemQuantity
        End Get
        Set(ByVal value As Double)
            _DefaultItemQuantity = value
        End Set
    End Property
    Public Property DefaultLocationAutoID() As String
        Get
            Return _DefaultLocationAutoID
        End Get
        Set(ByVal value As String)
            _DefaultLocationAutoID = value
        End Set
    End Property
    Public Property MyCheckSum() As String
        Get
            Return _MyCheckSum
        End Get
        Set(ByVal value As String)
            _MyCheckSum = value
        End Set
    End Property
    ''' <summary>
    ''' Like QuickPrint, this is -1 after ResetValues, which assigns True.
    ''' </summary>
    Public Property BrowserPrinting() As Integer
        Get
            Return _BrowserPrinting
        End Get
        Set(ByVal value As Integer)
            _BrowserPrinting = value
        End Set
    End Property
    Public Property ClassicSectionAutoID() As String
        Get
            Return _ClassicSectionAutoID
        End Get
        Set(ByVal value As String)
            _ClassicSectionAutoID = value
        End Set
    End Property
    ''' <summary>
    ''' Read from the row through Val, so a blank or non-numeric column yields 0.
    ''' </summary>
    Public Property POSModeID() As AppEnums.POSMODE
        Get
            Return _POSModeID
        End Get
        Set(ByVal value As AppEnums.POSMODE)
            _POSModeID = value
        End Set
    End Property
    ''' <summary>
    ''' Rows read by the constructor always have 0 here, because its query filters on IsDeleted=0.
    ''' </summary>
    Public Property IsDeleted() As Integer
        Get
            Return _IsDeleted
        End Get
        Set(ByVal value As Integer)
            _IsDeleted = value
        End Set
    End Property
#End Region

    Sub New(ByVal KeyAutoID As String)
        Try
            Dim _Reader As Common.DbDataReader
            ' The key's apostrophes are doubled so it stays a single SQL string literal; TOP 1
            ' keeps only one row if several share the key.
            Dim SQL As String = "SELECT TOP 1 * FROM tblSettingsL WHERE SettingLAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND IsDeleted=0"
            _Reader = DB.LoadDataReader(SQL)
            ' The reader is closed on both branches before the fields are set from defaults, so no
            ' reader stays open once the values are filled. If an exception is raised first,
            ' ShowError reports it and the constructor returns normally with whatever fields were
            ' already set.
            If _Reader.Read Then
                SetValues(_Reader)
                _Reader.Close()
            Else
                _Reader.Close()
                ResetValues()
            End If
            _MACAddress = KeyAutoID
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Copies one reader row into the fields. Apostrophes in the string ids are turned into ´ here,
    ''' so later SQL that embeds them without escaping still gets a closed literal. If any
    ''' conversion throws, for example CInt on a null column, ShowError reports it and the fields
    ''' after that point keep their earlier values.
    ''' </summary>
    Private Sub SetValues(ByVal _Reader As Common.DbDataReader)
        Try
            With _Reader
                _SettingLAutoID = .Item("SettingLAutoID").ToString.Replace("'", "´")
                _ComputerName = .Item("ComputerName").ToString
                _Sound = CInt(.Item("Sound"))
                _TouchScreenMode = CInt(.Item("TouchScreenMode"))
                _ShowCategory = CInt(.Item("ShowCategory"))
                _QuickPrint = CInt(.Item("QuickPrint"))
                ' Val makes this tolerant of non-numeric text: for example, "3abc" gives 3 and ""
                ' gives 0. Sound, TouchScreenMode, ShowCategory, QuickPrint, IsDeleted and
                ' BrowserPrinting use CInt directly and have no such fallback.
                _StartUpID = CInt(Val(.Item("StartUpID")))
                _DefaultItemQuantity = CDbl(Val(.Item("DefaultItemQuantity")))
                _DefaultLocationAutoID = .Item("DefaultLocationAutoID").ToString.Replace("'", "´")
                _MyCheckSum = .Item("MyCheckSum").ToString.Replace("'", "´")
                _ClassicSectionAutoID = .Item("ClassicSectionAutoID").ToString.Replace("'", "´")
                ' ToString before Val turns a null column into "", so the mode becomes 0 instead
                ' of raising an error.
                _POSModeID = CInt(Val(.Item("POSModeID").ToString))
                _IsDeleted = CInt(.Item("IsDeleted"))
                _BrowserPrinting = CInt(.Item("BrowserPrinting"))
            End With
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Defaults for a key with no row. Integer fields set to Nothing become 0, True becomes -1 and
    ''' False becomes 0. The ComputerName comes from the local machine.
    ''' </summary>
    Private Sub ResetValues()
        Try
            _SettingLAutoID = Nothing
            _ComputerName = SystemInformation.ComputerName.ToString
            _Sound = Nothing
            _TouchScreenMode = Nothing
            _ShowCategory = Nothing
            _QuickPrint = True
            _StartUpID = 1
            _DefaultItemQuantity = 1
            _DefaultLocationAutoID = "PS"
            _MyCheckSum = Nothing
            _ClassicSectionAutoID = Nothing
            _POSModeID = AppEnums.POSMODE.POS
            _IsDeleted = False
            _BrowserPrinting = True
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the fields back and lets exceptions propagate to the caller through Throw, unlike the
    ''' constructor.
    ''' </summary>
    Public Sub Update()
        Try
            ' Comparing a String with Nothing also matches "", so empty ids are skipped here and
            ' are treated as missing below.
            If _SettingLAutoID <> Nothing Then _SettingLAutoID = _SettingLAutoID.ToString.Replace("'", "´")
            If _DefaultLocationAutoID <> Nothing Then _DefaultLocationAutoID = _DefaultLocationAutoID.ToString.Replace("'", "´")
            If _MyCheckSum <> Nothing Then _MyCheckSum = _MyCheckSum.ToString.Replace("'", "´")
            If _ClassicSectionAutoID <> Nothing Then _ClassicSectionAutoID = _ClassicSectionAutoID.ToString.Replace("'", "´")
            Dim Str As String = Nothing
            ' No row id means no row was loaded, so the constructor key becomes the id and a new
            ' row is inserted. For example, new LocalSettings("AA-BB") with no stored row followed
            ' by Update inserts a row with SettingLAutoID 'AA-BB'.
            If _SettingLAutoID = Nothing Then
                _SettingLAutoID = _MACAddress
                Str = "INSERT " & _
                        "INTO [tblSettingsL]" & _
                            "(" & _
                                "SettingLAutoID," & _
                                "ComputerName," & _
                                "Sound," & _
                                "TouchScreenMode," & _
                                "ShowCategory," & _
                                "QuickPrint," & _
                                "StartUpID," & _
                                "DefaultItemQuantity," & _
                                "DefaultLocationAutoID," & _
                                "MyCheckSum," & _
                                "BrowserPrinting," & _
                                "ClassicSectionAutoID," & _
                                "POSModeID," & _
                                "IsDeleted" & _
                            ") " & _
                        "VALUES(" & _
                                "'" & Replace(_SettingLAutoID, "'", "''") & "','" & _
                                "" & Replace(_ComputerName, "'", "''") & "','" & _
                                "" & _Sound & "','" & _
                                "" & _TouchScreenMode & "','" & _
                                "" & _ShowCategory & "','" & _
                                "" & _QuickPrint & "'," & _
                                "" & _StartUpID & "," & _
                                "" & _DefaultItemQuantity.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & _
                                "" & _DefaultLocationAutoID & "','" & _
                                "" & _MyCheckSum & "','" & _
                                "" & _BrowserPrinting & "','" & _
                                "" & _ClassicSectionAutoID & "'," & _
                                "" & _POSModeID & "," & _
                                "" & _IsDeleted & "" & _
                            ")"
            Else
                ' Sound, TouchScreenMode, ShowCategory, QuickPrint and BrowserPrinting are written
                ' as quoted text, while StartUpID, POSModeID and IsDeleted are written bare.
                ' DefaultItemQuantity uses the invariant culture so that 1.5 is written as 1.5 and
                ' not as 1,5 on machines that use a comma as the decimal separator. The key is
                ' matched in the WHERE clause without doubling because its apostrophes were
                ' already turned into ´ above.
                Str = "UPDATE [tblSettingsL] SET " & _
                      "SettingLAutoID='" & _SettingLAutoID & "'," & _
                      "ComputerName='" & Replace(_ComputerName, "'", "''") & "'," & _
                      "Sound='" & _Sound & "'," & _
                      "TouchScreenMode='" & _TouchScreenMode & "'," & _
                      "ShowCategory='" & _ShowCategory & "'," & _
                      "QuickPrint='" & _QuickPrint & "'," & _
                      "StartUpID=" & _StartUpID & "," & _
                      "DefaultItemQuantity=" & _DefaultItemQuantity.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
                      "DefaultLocationAutoID='" & _DefaultLocationAutoID & "'," & _
                      "MyCheckSum='" & _MyCheckSum & "'," & _
                      "BrowserPrinting='" & _BrowserPrinting & "'," & _
                      "ClassicSectionAutoID='" & _ClassicSectionAutoID & "'," & _
                      "POSModeID=" & _POSModeID & "," & _
                      "IsDeleted=" & _IsDeleted & _
                      " WHERE SettingLAutoID = '" & _SettingLAutoID & "'"
            End If
            DB.Execute(Str)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' A soft delete: the row is kept with IsDeleted=1, so the constructor no longer finds it and
    ''' falls back to defaults. Fields of this instance are not changed.
    ''' </summary>
    Public Sub Delete(ByVal KeyAutoID As String)
        Dim str As String = "UPDATE tblSettingsL SET IsDeleted=1 WHERE SettingLAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DB.Execute(str)
    End Sub
End Class
