Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' The test run's connection to its own MariaDB (scripts/test.sh loads it fresh from src/Database),
''' signed in as the seed administrator, with the session globals the program builds at start.
''' </summary>
Public Module TestDatabase

    Private _Connected As Boolean

    Public Sub SignInAsAdministrator()
        If Not _Connected Then
            ' A fault inside a handler fails the test instead of waiting on an error window.
            Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
            DB = New DB30(DefaultModule.ConnectionString())
            DB.Connect()
            _Connected = True
        End If
        Login.SignIn("admin", "admin123")
        DefaultModule.InitializeSession()
    End Sub

    ''' <summary>A control or field of a form, by name.</summary>
    Public Function Member(ByVal Target As Object, ByVal Name As String) As Object
        Dim Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim MyProperty As PropertyInfo = Target.GetType.GetProperty(Name, Flags)
        If MyProperty IsNot Nothing Then Return MyProperty.GetValue(Target)
        Return Target.GetType.GetField(Name, Flags Or BindingFlags.IgnoreCase).GetValue(Target)
    End Function

    ''' <summary>The error output (ShowError, message boxes) of an action.</summary>
    Public Function Messages(ByVal Action As Action) As String
        Dim Saved As TextWriter = Console.Error
        Dim Writer As New StringWriter
        Console.SetError(Writer)
        Try
            Action()
        Finally
            Console.SetError(Saved)
        End Try
        Return Writer.ToString
    End Function

    ''' <summary>Runs a form's method, such as an event handler, by name.</summary>
    Public Function Invoke(ByVal Target As Object, ByVal Name As String, ParamArray Arguments() As Object) As Object
        Return Target.GetType.GetMethod(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Target, Arguments)
    End Function

End Module
