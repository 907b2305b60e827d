Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' A date picker: MyDateString (dd MMM yyyy) in and out, MyDate the chosen date, and GetResults
''' Okay when a date was chosen.
''' </summary>
Public Class SelectMyDate
    Inherits Form

    Private calDate As New MonthCalendar With {.MaxSelectionCount = 1, .Location = New Point(12, 12)}
    Private _Result As MyReturnType = MyReturnType.Cancel

    Public Sub New()
        Text = "Select Date"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(250, 210)
        MaximizeBox = False
        MinimizeBox = False
        KeyPreview = True
        Controls.Add(calDate)
        AddHandler calDate.DateSelected, AddressOf DateChosen
    End Sub

    Public Property MyDateString() As String
        Get
            Return Format(calDate.SelectionStart, "dd MMM yyyy")
        End Get
        Set(ByVal value As String)
            If IsDate(value) Then calDate.SetDate(CDate(value))
        End Set
    End Property

    Public ReadOnly Property MyDate() As Date
        Get
            Return calDate.SelectionStart.Date
        End Get
    End Property

    Public ReadOnly Property GetResults() As MyReturnType
        Get
            Return _Result
        End Get
    End Property

    Private Sub DateChosen(ByVal sender As Object, ByVal e As DateRangeEventArgs)
        _Result = MyReturnType.Okay
        Close()
    End Sub

    Private Sub KeyOperations(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then DateChosen(Nothing, Nothing)
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

End Class
