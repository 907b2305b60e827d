Imports LiveLineD20.DLLObjects

' TEMPORARY placeholders (issue 7) for forms that frmPOSClassic opens but whose own files are still
' out of the build: AnalysisDashboard (issues 9, 10), PaymentSettlement (issue 8) and CheckOut
' (issue 11; its file needs Analysis20 and frmPublish). Delete each class here when its real file
' comes into the build.

Public Class AnalysisDashboard
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Text = "Analysis"
    End Sub

End Class

Public Class PaymentSettlement
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Text = "Payment and Settlement"
    End Sub

End Class

''' <summary>
''' Lets the POS close: without the cashier report there is nothing to check out, so the result is
''' Exit at once.
''' </summary>
Public Class CheckOut
    Inherits System.Windows.Forms.Form

    Public Shadows Function ShowDialog() As DialogResult
        Return DialogResult.OK
    End Function

    Public ReadOnly Property GetResult() As MyReturnType
        Get
            Return MyReturnType.Exit
        End Get
    End Property

End Class
