' Handles special barcode commands and the closing of the POS form. The exit label pauses the POS
' timer and asks the form to close, and the FormClosing handler shows a CheckOut dialog whose
' result decides whether the close goes ahead.
Imports System.Data.SqlClient
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects
Imports System.Media

Partial Public Class frmPOSClassic
    Inherits System.Windows.Forms.Form

#Region "Undividable Methods"

    'DESCRIPTION: this method will execute automatic options whenever you put
    '             its string value in the barcode row
    Private Sub DoProcess(ByVal ProcessString As String)

        Try
            ' Strings matching none of the cases are ignored.
            Select Case ProcessString
                Case "$AddSalePoint$"
                    AddSalePoint(Nothing, Nothing)
                Case "$OrderTicket$"
                    'clicking on Order Button in the toolbar
                    OrderTicket(Nothing, Nothing)
                Case "$PrintInvoice$"
                    PrintInvoice(Nothing, Nothing)
            End Select
        Catch ex As Exception
            ShowError(Err)
        End Try

    End Sub

    Private Sub CloseApplication(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExit.Click

        Dim wasRunning As Boolean = tmrPOS.Enabled
        ' The timer is paused so that it cannot tick while the CheckOut dialog is open during
        ' Close.
        tmrPOS.Enabled = False
        tmrPOS.Stop()

        Me.Close()

        ' The timer only resumes if the close was cancelled, leaving the form visible and not
        ' disposed.
        If wasRunning AndAlso Not Me.IsDisposed AndAlso Me.Visible Then tmrPOS.Start()

    End Sub

    Private Sub frmPOSClassic_FormClosing(ByVal sender As System.Object, ByVal e As _
                    System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Using frm As New CheckOut
        frm.ShowDialog()

        If frm.GetResult = MyReturnType.Exit Then
            e.Cancel = False
        Else
            ' Any dialog result other than Exit cancels the close.
            e.Cancel = True
        End If
        End Using
    End Sub

#End Region


End Class
