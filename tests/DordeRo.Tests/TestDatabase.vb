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

    ''' <summary>
    ''' Runs Action while a timer, ticking inside any modal loop it opens, hands each form of type
    ''' T that shows to OnDialog (which closes it).
    ''' </summary>
    Public Sub WhileDialogsOf(Of T As Form)(ByVal OnDialog As Action(Of T), ByVal Action As Action)
        Dim Seen As New List(Of Form), Shown As New List(Of Form)
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     For Each f As Form In Application.OpenForms
                                         If TypeOf f Is T AndAlso f.Visible AndAlso Not Seen.Contains(f) Then
                                             ' A dialog is handled on the tick after it shows, once its Load has run.
                                             If Not Shown.Contains(f) Then Shown.Add(f) : Exit For
                                             Seen.Add(f)
                                             Try
                                                 OnDialog(CType(f, T))
                                             Finally
                                                 If f.Visible Then f.Close()
                                             End Try
                                             Exit For
                                         End If
                                     Next
                                 End Sub
            tmr.Start()
            Action()
        End Using
    End Sub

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
