' Tests sign-in, saving the outlet and machine settings through ManageSettings, and writing the
' environment flags through frmEnvironmentSettings. Each test first connects and signs in as the
' administrator, then checks a saved value through a fresh object that reads it back.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>Sign-in, the first-run settings and the environment settings file.</summary>
<Collection("Database")>
Public Class StartTests

    <Fact>
    Public Sub SignInTakesTheRightPasswordAndRefusesAWrongOne()
        TestDatabase.SignInAsAdministrator()
        ' A wrong password returns False before the right one is tried.
        Assert.False(Login.SignIn("admin", "wrong"))
        Assert.True(Login.SignIn("admin", "admin123"))
        Assert.True(CurrentUser.IsLoggedIn)
        ' A successful sign-in leaves the current user set to the administrator's ID.
        Assert.Equal("ADMIN", CurrentUser.UserInfoAutoID)
    End Sub

    <Fact>
    Public Sub ManageSettingsSavesTheOutletAndThisMachineAndSettingsReadsThemBack()
        TestDatabase.SignInAsAdministrator()
        Using frm As New ManageSettings
            frm.Show()
            CType(Member(frm, "txtOutlet"), TextBox).Text = "Test Outlet"
            ' Index 1 is expected to become the ANALYSIS start-up value that is asserted below.
            CType(Member(frm, "cmbStartupID"), ComboBox).SelectedIndex = 1
            Invoke(frm, "UpdateData", frm, EventArgs.Empty)
        End Using
        ' The machine's MAC address is the key of its local settings row.
        Dim MAC As String = License.Info.LocalMACAddress
        Assert.Equal("Test Outlet", DB.Scalar("SELECT OutletTitle FROM tblSettingsG WHERE IsDeleted=0").ToString)
        ' A new Settings object reads the saved values back, rather than relying on the form's own
        ' state.
        Dim objSettings As New Settings(MAC)
        Assert.Equal("Test Outlet", objSettings.GlobalSetting.OutletTitle)
        Assert.Equal(MAC, objSettings.LocalSetting.SettingLAutoID)
        Assert.Equal(CInt(Settings.StartUp.ANALYSIS), objSettings.LocalSetting.StartUpID)
    End Sub

    <Fact>
    Public Sub EnvironmentSettingsAreWrittenAndReadBack()
        TestDatabase.SignInAsAdministrator()
        Dim SettingsFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Environment.Setting")
        ' The file is deleted first so that its existence afterwards shows that the form wrote it.
        File.Delete(SettingsFile)
        Using frm As New frmEnvironmentSettings
            frm.Show()
            CType(Member(frm, "chkSetting6"), CheckBox).Checked = True
            ' Opposite values for the two flags show that each one is saved on its own.
            CType(Member(frm, "chkSetting10"), CheckBox).Checked = False
            Invoke(frm, "UpdateSetting", frm, EventArgs.Empty)
        End Using
        ' A fresh DordeRoEnvironment reads the flags from the file.
        Dim objEnvironment As New DordeRoEnvironment
        Assert.True(objEnvironment.Setting6)
        Assert.False(objEnvironment.Setting10)
        ' The flags are kept beside the program, whatever folder it is started from.
        Assert.True(File.Exists(SettingsFile))
    End Sub

End Class
