Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' Asks for a note, such as the narration of a non-chargeable, complimentary or void bill. An
''' empty note is not taken: OK then keeps the box open, so the caller gets a note or a cancel.
''' </summary>
Public Class NoteInputBox
    Inherits System.Windows.Forms.Form

    Public Structure MyResults
        Dim ReturnType As MyReturnType
        Dim ReturnValue As String
    End Structure

    Private _Results As MyResults
    Private WithEvents txtNote As New TextBox
    Private WithEvents cmdOK As New Button
    Private WithEvents cmdCancel As New Button

    Public Sub New(ByVal Caption As String, ByVal DefaultNote As String, ByVal MaxLength As Object)
        _Results.ReturnType = MyReturnType.CANCEL_BUTTON
        Text = Caption
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(360, 150)
        Dim lblCaption As New Label With {.Text = Caption, .Location = New Point(10, 8), .Size = New Size(340, 18)}
        txtNote.Multiline = True
        txtNote.Location = New Point(10, 28) : txtNote.Size = New Size(340, 80)
        If Val(MaxLength) > 0 Then txtNote.MaxLength = Val(MaxLength)
        txtNote.Text = DefaultNote
        cmdOK.Text = "&OK" : cmdOK.Location = New Point(180, 116)
        cmdCancel.Text = "&Cancel" : cmdCancel.Location = New Point(270, 116)
        Controls.AddRange(New Control() {lblCaption, txtNote, cmdOK, cmdCancel})
        CancelButton = cmdCancel
        LiveLineD20.DLLObjects.Skin.SkinForm(Me)
    End Sub

    ''' <summary>Takes the note (what OK does); False, and the box stays open, when it is empty.</summary>
    Public Function Accept(ByVal Note As String) As Boolean
        If Note Is Nothing OrElse Note.Trim = Nothing Then Return False
        _Results.ReturnType = MyReturnType.OK_BUTTON
        _Results.ReturnValue = Note.Trim
        Close()
        Return True
    End Function

    Public Shadows Function ShowDialog() As DialogResult
        If LiveLine20Functions.NoUI() Then Return DialogResult.Cancel
        Return MyBase.ShowDialog()
    End Function

    Public ReadOnly Property GetResults() As MyResults
        Get
            Return _Results
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        If Not Accept(txtNote.Text) Then txtNote.Focus()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

End Class
