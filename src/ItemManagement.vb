''' <summary>
''' TEMPORARY placeholder (issue 5) so that the touch POS compiles: the item manager is written
''' under issue 4, whose version of this file replaces this one.
''' </summary>
Public Class ItemManagement
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal Mode As AppEnums.ITEMPOSMODE)
        Me.Text = "Item Management"
    End Sub

End Class
