' Stand-in for the outside LiveLineD20 framework: the Login and Authentication dialogs. Both check a user
' name (UserTitle) and password against ST_UP_UserInfo20 (SHA-256 hex); Authentication also needs the right in
' ST_UP_UserRights. There is no built-in user or password. Written from the callers in src/.

Namespace LiveLineD20

    Public Class Login
        Inherits Form

        Private _SignedIn As Boolean
        Private ReadOnly _User As TextBox
        Private ReadOnly _Password As TextBox
        Private ReadOnly _Status As Label

        Public Sub New()
            Setup(Me, "DordeRo Login", 300, 150)
            AddLabel(Me, "User", 10, 14, 80)
            _User = AddText(Me, 90, 10, 200)
            AddLabel(Me, "Password", 10, 46, 80)
            _Password = AddText(Me, 90, 42, 200, True)
            _Status = AddLabel(Me, "", 10, 76, 280)
            _Status.ForeColor = Color.Red
            AcceptButton = AddButton(Me, "&Login", 100, 112, Sub() OK())
            CancelButton = AddButton(Me, "&Cancel", 200, 112, Sub() Close())
            AddHandler FormClosed, Sub() If Not _SignedIn Then DLLObjects.CurrentUser = New UserInfo20
        End Sub

        Private Sub OK()
            Try
                If SignIn(_User.Text, _Password.Text) Then
                    _SignedIn = True
                    Close()
                    Exit Sub
                End If
                _Status.Text = "Invalid user name or password."
            Catch ex As Exception
                _Status.Text = "Cannot check the user: " & ex.Message
            End Try
            _Password.SelectAll()
            _Password.Focus()
        End Sub

        ''' <summary>Checks the user name and password; on success DLLObjects.CurrentUser becomes that user, signed in
        ''' with a new AuthenticationSignature and the server's time. On failure CurrentUser is left as it is.</summary>
        Public Shared Function SignIn(ByVal userTitle As String, ByVal password As String) As Boolean
            Dim u As UserInfo20 = UserInfo20.Verify(userTitle, password)
            If u Is Nothing Then Return False
            u.IsLoggedIn = True
            u.LoginInfo = New UserInfo20.LoginInformation With {.AuthenticationSignature = Guid.NewGuid().ToString(), .LoginDateTime = DLLObjects.DB.GetDateTime()}
            DLLObjects.CurrentUser = u
            Return True
        End Function

        ''' <summary>Without a window (DORDERO_NO_UI=1) nobody can sign in: acts as Cancel.</summary>
        Public Shadows Function ShowDialog() As DialogResult
            If NoUI() Then
                DLLObjects.CurrentUser = New UserInfo20
                Return DialogResult.Cancel
            End If
            Return MyBase.ShowDialog()
        End Function
    End Class

    Public Class Authentication
        Inherits Form

        Public Structure MyResults
            Public ReturnType As MyReturnType
            ''' <summary>The user who authorised (UserInfoAutoID), when accepted.</summary>
            Public UserInfoAutoID As String
        End Structure

        Private _Results As New MyResults With {.ReturnType = MyReturnType.OperationCancelled}
        Private ReadOnly _RightID As Integer
        Private ReadOnly _User As TextBox
        Private ReadOnly _Password As TextBox
        Private ReadOnly _Status As Label

        ''' <summary>Asks for a user holding rightID. prefill True puts the signed-in user's name in the box.</summary>
        Public Sub New(ByVal rightID As Integer, Optional ByVal prefill As Boolean = False)
            _RightID = rightID
            Setup(Me, "Authentication", 300, 150)
            AddLabel(Me, "User", 10, 14, 80)
            _User = AddText(Me, 90, 10, 200)
            AddLabel(Me, "Password", 10, 46, 80)
            _Password = AddText(Me, 90, 42, 200, True)
            _Status = AddLabel(Me, "", 10, 76, 280)
            _Status.ForeColor = Color.Red
            If prefill AndAlso DLLObjects.CurrentUser IsNot Nothing Then _User.Text = DLLObjects.CurrentUser.UserTitle
            AcceptButton = AddButton(Me, "&OK", 100, 112, Sub() OK())
            CancelButton = AddButton(Me, "&Cancel", 200, 112, Sub() Close())
            AddHandler Shown, Sub() If _User.Text <> "" Then _Password.Focus()
        End Sub

        Private Sub OK()
            Try
                If Check(_User.Text, _Password.Text) Then
                    Close()
                    Exit Sub
                End If
                _Status.Text = "Not accepted."
            Catch ex As Exception
                _Status.Text = "Cannot check the user: " & ex.Message
            End Try
            _Password.SelectAll()
            _Password.Focus()
        End Sub

        ''' <summary>True (and GetResults.ReturnType = Successful) when the user exists, the password matches and the
        ''' user holds the right this dialog asks for.</summary>
        Public Function Check(ByVal userTitle As String, ByVal password As String) As Boolean
            Dim id As String = Verify(userTitle, password, _RightID)
            If id Is Nothing Then Return False
            _Results = New MyResults With {.ReturnType = MyReturnType.Successful, .UserInfoAutoID = id}
            Return True
        End Function

        ''' <summary>The UserInfoAutoID of the user when name, password and right are good; Nothing otherwise.</summary>
        Public Shared Function Verify(ByVal userTitle As String, ByVal password As String, ByVal rightID As Integer) As String
            Dim u As UserInfo20 = UserInfo20.Verify(userTitle, password)
            If u Is Nothing OrElse Not UserInfo20.HoldsRight(u.UserInfoAutoID, rightID) Then Return Nothing
            Return u.UserInfoAutoID
        End Function

        ''' <summary>The user name and password this dialog is answered with when no window may be shown (tests);
        ''' Nothing: it answers Cancel.</summary>
        Public Shared Property HeadlessSignIn As String()

        Public Shadows Function ShowDialog() As DialogResult
            If NoUI() Then
                If HeadlessSignIn IsNot Nothing AndAlso Check(HeadlessSignIn(0), HeadlessSignIn(1)) Then Return DialogResult.OK
                Return DialogResult.Cancel
            End If
            Return MyBase.ShowDialog()
        End Function

        Public ReadOnly Property GetResults As MyResults
            Get
                Return _Results
            End Get
        End Property
    End Class

End Namespace
