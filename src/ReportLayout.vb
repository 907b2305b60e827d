' Builds a fixed-size dialog in code from a title, a sub-title, a list of choice controls and a
' row of caption labels, and shows the shared empty-result message. Build places the choices in a
' panel sized to their count, lines the action labels up under it and sizes the form from the
' panel's bottom, so every position follows from the number of choices.
Imports LiveLineD20

''' <summary>
''' Lays out the small report screens (SaleReports, OrderTicketReports, ExciseReport,
''' MenuEngineering) the way the designer lays out CollectionReports: a title and sub-title, the
''' report choices in a panel, and the Export To Excel and Return captions underneath.
''' </summary>
Public Module ReportLayout

    Public Sub Build(ByVal MyForm As Form, ByVal Title As String, ByVal SubTitle As String, ByVal Choices As Control(), ByVal Actions As Label())
        Dim lblTitle As New Label With {.Text = Title, .Location = New Point(11, 9), .Size = New Size(468, 30), .Font = New Font("Tahoma", 14, FontStyle.Bold)}
        Dim lblSubTitle As New Label With {.Text = SubTitle, .Location = New Point(11, 40), .Size = New Size(468, 22)}
        ' The panel grows 32 pixels per choice: five choices make it 40 + 160 = 200 high, so its
        ' bottom lands at 70 + 200 = 270.
        Dim pnlReports As New Panel With {.Location = New Point(11, 70), .Size = New Size(468, 40 + 32 * Choices.Length)}
        For i As Integer = 0 To Choices.Length - 1
            Choices(i).Location = New Point(20, 20 + 32 * i)
            If Choices(i).Width < 250 Then Choices(i).Width = 250
            pnlReports.Controls.Add(Choices(i))
        Next
        For i As Integer = 0 To Actions.Length - 1
            ' Each action is 150 wide and placed 160 apart, leaving a 10-pixel gap, and sits 12
            ' pixels below the panel (282 with five choices).
            Actions(i).Location = New Point(11 + 160 * i, pnlReports.Bottom + 12)
            Actions(i).Size = New Size(150, 28)
            Actions(i).TextAlign = ContentAlignment.MiddleCenter
            Actions(i).Cursor = Cursors.Hand
            Actions(i).BorderStyle = BorderStyle.FixedSingle
        Next
        With MyForm
            .Text = Title
            .FormBorderStyle = FormBorderStyle.FixedDialog
            .StartPosition = FormStartPosition.CenterScreen
            .MaximizeBox = False
            .MinimizeBox = False
            ' KeyPreview lets the form's own KeyDown handler see keys before the focused choice
            ' control does.
            .KeyPreview = True
            ' With five choices the client height is 270 + 52 = 322.
            .ClientSize = New Size(490, pnlReports.Bottom + 52)
            .Controls.Add(lblTitle)
            .Controls.Add(lblSubTitle)
            .Controls.Add(pnlReports)
            .Controls.AddRange(Actions)
        End With
        ' Skinning comes after every control is added; if it throws, the error is shown and the
        ' form keeps the layout already built.
        Try
            DLLObjects.Skin.SkinForm(MyForm)
            DLLObjects.Skin.SkinPanel(pnlReports)
            DLLObjects.Skin.SkinTitle(lblTitle)
            DLLObjects.Skin.SkinSubTitle(lblSubTitle)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>The screens' "no results" message.</summary>
    Public Sub ShowNoResults()
        Dim Msg As New MessageBox2("No results were found for specified criteria." & vbCrLf & vbCrLf & _
        "Revise dates or other filters applicable and try again.", "No results were found", _
        MessageBox2.MessageIcons.Information, bBeep)
        Msg.ShowDialog()
    End Sub

End Module
