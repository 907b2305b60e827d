''' <summary>
''' TEMPORARY placeholder (issue 7) so frmPOSClassic's item-management icon compiles until the
''' real ItemManagement of issue 4 lands; it opens an empty window. Drop this file then.
''' </summary>
Public Class ItemManagement
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal Mode As AppEnums.ITEMPOSMODE)
        Text = "Item Management"
    End Sub

End Class
