Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' The program's start and the globals that the screens and engines share.
''' </summary>
Public Module DefaultModule

    Public objSetting As Settings
    Public objBuffer As Buffer
    Public bBeep As Boolean
    Public _MyOrganizationTitle As String
    Public _Enivornment As DordeRoEnvironment
    Public objWaiting As Object
    ''' <summary>Connection string of the club-member database that Remote opens.</summary>
    Public _MyConnectionString As String
    Public MyPrint40 As Print40
    Public MyReport As Report10
    Public MyBrowserPrint10 As BrowserPrint10
    ''' <summary>Folder of the item, group and invoice pictures and of FavoriteItems.DAT; ends with a separator.</summary>
    Public _MyPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Pictures") & IO.Path.DirectorySeparatorChar

    ' Margins and fonts of order tickets and cashier tokens (PrintDOC10).
    Public TopMargin As Single = 5
    Public LeftMargin As Single = 5
    Public BottomMargin As Single = 100
    Public KOTTitleFont As New Font("Arial", 24, FontStyle.Bold)
    Public KOTSubTitleFont As New Font("Arial", 20, FontStyle.Regular)
    Public KOTDataFont As New Font("Arial", 14, FontStyle.Regular)

    ''' <summary>The database connection string: the one line of Database.SETTINGS beside the program, else this machine's server.</summary>
    Public Function ConnectionString(Optional ByVal DatabaseName As String = "DordeRo") As String
        Dim MyFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database.SETTINGS")
        Dim MyString As String = "Server=127.0.0.1;Port=3310;Database=DordeRo;User ID=dordero;Password=dordero"
        If IO.File.Exists(MyFile) AndAlso IO.File.ReadAllText(MyFile).Trim <> "" Then MyString = IO.File.ReadAllText(MyFile).Trim
        Dim Builder As New MySqlConnector.MySqlConnectionStringBuilder(MyString)
        Builder.Database = DatabaseName
        Builder.TreatTinyAsBoolean = False
        Builder.GuidFormat = MySqlConnector.MySqlGuidFormat.None
        Builder.ConvertZeroDateTime = True
        Return Builder.ConnectionString
    End Function

    ''' <summary>Builds the settings, buffer, environment and printing objects of the signed-in session.</summary>
    Public Sub InitializeSession()
        objSetting = New Settings(License.Info.LocalMACAddress)
        MyTodaysDate = DB.GetDateTime()
        objBuffer = New Buffer
        _Enivornment = New DordeRoEnvironment
        MyPrint40 = New Print40
        MyReport = New Report10
        MyBrowserPrint10 = New BrowserPrint10
        IO.Directory.CreateDirectory(_MyPath)
        _MyConnectionString = ConnectionString("DordeRoClub")
        _MyOrganizationTitle = objSetting.GlobalSetting.OutletTitle
        bBeep = objSetting.LocalSetting.Sound <> 0
    End Sub

    ''' <summary>The screen that LocalSetting.StartUpID names; the configuration while this machine has no settings row.</summary>
    Public Function StartUpForm() As Form
        With objSetting.LocalSetting
            If String.IsNullOrEmpty(.SettingLAutoID) Then Return ConfigurationScreen()
            Select Case .StartUpID
                Case Settings.StartUp.POS
                    If .POSModeID = AppEnums.POSMODE.POS_CLASSIC Then Return New frmPOSClassic(.ClassicSectionAutoID)
                    Return New NewPOS
                Case Settings.StartUp.ANALYSIS
                    Return New AnalysisDashboard
                Case Settings.StartUp.CASHIER
                    Return New PaymentSettlement
            End Select
            Return ConfigurationScreen()
        End With
    End Function

    ''' <summary>ManageSettings for a user who holds CONFIGURATION_MANAGE_LOCAL or has it signed off, as the POS
    ''' screens open it (Authentication 390); Nothing, after the refusal is shown, for anyone else.</summary>
    Private Function ConfigurationScreen() As Form
        If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.CONFIGURATION_MANAGE_LOCAL, True) Then Return Nothing
        Return New ManageSettings
    End Function

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        DB = New DB30(ConnectionString())
        DB.Connect()
        Dim objLogin As New Login
        objLogin.ShowDialog()
        If CurrentUser Is Nothing OrElse Not CurrentUser.IsLoggedIn Then Exit Sub
        InitializeSession()
        Dim MyStartUpForm As Form = StartUpForm()
        If MyStartUpForm IsNot Nothing Then Application.Run(MyStartUpForm)
    End Sub

End Module
