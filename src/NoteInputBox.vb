Imports LiveLineD20.DLLObjects

''' <summary>Asks for a note of several lines, such as the narration of a bill.</summary>
Public Class NoteInputBox
    Inherits Form

    Public Structure MyResults
        Public ReturnType As MyReturnType
        Public ReturnValue As String
    End Structure

    Private _Results As MyResults
    Private ReadOnly txtNote As New TextBox With {.Location = New Point(12, 36), .Size = New Size(336, 110), .Multiline = True, .ScrollBars = ScrollBars.Vertical, .MaxLength = 1000}

    Public Sub New(ByVal Title As String, Optional ByVal Note As String = Nothing, Optional ByVal Unused As Object = Nothing)
        _Results.ReturnType = MyReturnType.CANCEL_BUTTON
        Text = Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(360, 192)
        Controls.Add(New Label With {.Location = New Point(12, 12), .Size = New Size(336, 20), .Text = Title})
        txtNote.Text = Note
        Controls.Add(txtNote)
        Dim cmdOK As New Button With {.Text = "&OK", .Location = New Point(176, 154), .Size = New Size(80, 28)}
        Dim cmdCancel As New Button With {.Text = "&Cancel", .Location = New Point(268, 154), .Size = New Size(80, 28)}
        AddHandler cmdOK.Click, Sub() Accept(txtNote.Text)
        AddHandler cmdCancel.Click, Sub() Close()
        Controls.Add(cmdOK) : Controls.Add(cmdCancel)
        CancelButton = cmdCancel
    End Sub

    ''' <summary>Takes the note (what OK does); an empty note is refused.</summary>
    Public Sub Accept(ByVal Note As String)
        If String.IsNullOrWhiteSpace(Note) Then txtNote.Focus() : Exit Sub
        _Results.ReturnValue = Note.Trim
        _Results.ReturnType = MyReturnType.OK
        Close()
    End Sub

    Public ReadOnly Property GetResults() As MyResults
        Get
            Return _Results
        End Get
    End Property

End Class
