Imports LiveLineD20.DLLObjects

' TEMPORARY placeholders (issue 5) for three forms that the touch POS opens and whose own files are
' still out of the build: CheckOut (issue 11: its cashier report needs Analysis20), AnalysisDashboard
' (issues 9, 10) and PaymentSettlement (issue 8). Each has only what NewPOS uses. Delete the class
' here when its issue brings the real form into the build.

''' <summary>Placeholder: confirms the check-out (Finance) or goes back (Cancel), as CheckOut reports it.</summary>
Public Class CheckOut
    Inherits System.Windows.Forms.Form

    Private _Result As MyReturnType = MyReturnType.Cancel

    Public Sub New()
        Me.Text = "Check Out"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(300, 80)
        Dim cmdSelect As New Button With {.Text = "&Check Out", .Location = New Point(100, 40), .Size = New Size(90, 28)}
        Dim cmdReturn As New Button With {.Text = "&Return", .Location = New Point(200, 40), .Size = New Size(90, 28)}
        AddHandler cmdSelect.Click, Sub()
                                        _Result = MyReturnType.Finance
                                        Me.Close()
                                    End Sub
        AddHandler cmdReturn.Click, Sub() Me.Close()
        Me.Controls.Add(cmdSelect)
        Me.Controls.Add(cmdReturn)
        Me.AcceptButton = cmdSelect
        Me.CancelButton = cmdReturn
    End Sub

    Public ReadOnly Property GetResult() As MyReturnType
        Get
            Return _Result
        End Get
    End Property
End Class

''' <summary>Placeholder for the analysis dashboard.</summary>
Public Class AnalysisDashboard
    Inherits System.Windows.Forms.Form
    Public Sub New()
        Me.Text = "Analysis"
    End Sub
End Class

''' <summary>Placeholder for the payment and settlement screen.</summary>
Public Class PaymentSettlement
    Inherits System.Windows.Forms.Form
    Public Sub New()
        Me.Text = "Payment and Settlement"
    End Sub
End Class
