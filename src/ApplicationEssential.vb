Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' Access rights, the business date and the date picker that the screens share.
''' </summary>
Public Module ApplicationEssential

    ''' <summary>The business date, from the database server's clock.</summary>
    Public MyTodaysDate As Date

    ''' <summary>
    ''' True when the signed-in user holds the right. Without it, AskAuthentication lets a user who
    ''' holds it sign the action off; otherwise the refusal is shown unless Silent.
    ''' </summary>
    Public Function CheckAccessRight(ByVal Right As AppEnums.AccessRights, Optional ByVal AskAuthentication As Boolean = False, Optional ByVal Silent As Boolean = False) As Boolean
        Try
            If CurrentUser IsNot Nothing AndAlso CurrentUser.HasRight(Right) Then Return True
            If AskAuthentication Then
                Dim objAuthentication As New Authentication(Right, True)
                objAuthentication.ShowDialog()
                If objAuthentication.GetResults.ReturnType = MyReturnType.Successful Then Return True
            End If
            If Not Silent Then
                Dim objMessage As New MessageBox2("You do not have the right to do this.", "Access Denied", MessageBox2.MessageIcons.Warning, bBeep, 10, Nothing, False)
                objMessage.ShowDialog()
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
        Return False
    End Function

    ''' <summary>Asks for a date and writes the chosen one back into the label as dd MMM yyyy.</summary>
    Public Sub ModifyDate(ByVal MyLabel As Label)
        Try
            Dim frm As New SelectMyDate
            frm.MyDateString = MyLabel.Text
            frm.ShowDialog()
            If frm.GetResults = MyReturnType.Okay Then MyLabel.Text = frm.MyDateString
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

End Module
