' A small modal date dialog built in code: callers may preset the picker through MyDateString,
' show it, then read GetResults and MyDate or MyDateString. Only the OK button changes the result
' from Cancel, so closing by Cancel, Escape or the window's close box reports Cancel.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' A date picker: MyDateString (dd MMM yyyy) in and out, MyDate the chosen date, and GetResults
''' Okay when a date was chosen.
''' </summary>
Public Class SelectMyDate
    Inherits Form

    Private dtpDate As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy", .Location = New Point(12, 12), .Width = 200}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(56, 48), .Width = 75}
    Private WithEvents btnCancel As New Button With {.Text = "Cancel", .Location = New Point(137, 48), .Width = 75}
    Private _Result As MyReturnType = MyReturnType.Cancel

    Public Sub New()
        Text = "Select Date"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(224, 84)
        MaximizeBox = False
        MinimizeBox = False
        Controls.AddRange(New Control() {dtpDate, btnOK, btnCancel})
        ' Enter presses OK and Escape presses Cancel.
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Public Property MyDateString() As String
        Get
            Return Format(dtpDate.Value, "dd MMM yyyy")
        End Get
        Set(ByVal value As String)
            ' Text that is not a date is ignored, and the picker keeps the value it already had.
            If IsDate(value) Then dtpDate.Value = CDate(value)
        End Set
    End Property

    Public ReadOnly Property MyDate() As Date
        Get
            ' Only the date part is returned, with the time of day set to midnight.
            Return dtpDate.Value.Date
        End Get
    End Property

    Public ReadOnly Property GetResults() As MyReturnType
        Get
            Return _Result
        End Get
    End Property

    Private Sub DateChosen(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        _Result = MyReturnType.Okay
        Close()
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

End Class
