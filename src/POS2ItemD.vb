''' <summary>
''' The menu item of the POS2 engines (frmPOSClassic): an ItemD whose discount and price-editing
''' flags are Booleans, as POS2Invoice30 and frmPOSClassic test them.
''' </summary>
Public Class POS2ItemD
    Inherits ItemD

    Public Shadows Property DiscountApplicable As Boolean
    Public Shadows Property AllowPriceEditing As Boolean

    Public Shadows Sub ResetValues()
        MyBase.ResetValues()
        DiscountApplicable = False
        AllowPriceEditing = False
    End Sub

    Public Shadows Sub SetValues(ByVal MyRow As DataRow)
        MyBase.SetValues(MyRow)
        DiscountApplicable = Val(MyRow("DiscountApplicable").ToString) <> 0
        AllowPriceEditing = Val(MyRow("AllowPriceEditing").ToString) <> 0
    End Sub

End Class
