' A modal dialog built in code that asks for one non-negative number and a percentage-or-amount
' mode, and hands both back through GetResults. The constructor seeds the results from the
' caller's value and mode and shows them. Clicking the mode label calls ChangeMode. OK passes the
' typed text to Accept, and only a successful Accept marks the result as successful and closes the
' dialog.
Imports LiveLineD20.DLLObjects

''' <summary>
''' Asks for a value and whether it is a percentage or an amount: a line or bill discount, or, at
''' the cash counter, the auto refresh interval in minutes.
''' </summary>
Public Class frmDiscount
    Inherits Form

    Public Structure MyResults
        Public ReturnType As MyReturnType
        Public DiscountValue As Double
        Public DiscountType As AppEnums.PrecentageAmountModeID
    End Structure

    Private _Results As MyResults
    Private ReadOnly txtValue As New TextBox With {.Location = New Point(12, 36), .Width = 170, .TextAlign = HorizontalAlignment.Right}
    Private ReadOnly lblMode As New Label With {.Location = New Point(188, 36), .Size = New Size(50, 22), .Text = "[%]", .Cursor = Cursors.Hand, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New(ByVal Title As String, ByVal Value As Object, Optional ByVal DiscountType As Object = Nothing)
        ' ReturnType stays Cancel unless Accept succeeds, so the Cancel button and the close box
        ' both report Cancel.
        _Results.ReturnType = MyReturnType.Cancel
        ' Nothing becomes an empty string and Val gives 0; Val reads only a leading number, so
        ' "15%" gives 15.
        _Results.DiscountValue = Val(If(Value, "").ToString)
        ' Without a mode from the caller, the dialog starts in percentage.
        _Results.DiscountType = If(DiscountType Is Nothing, AppEnums.PrecentageAmountModeID.PERCENTAGE, CType(DiscountType, AppEnums.PrecentageAmountModeID))
        Text = Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(250, 110)
        Controls.Add(New Label With {.Location = New Point(12, 12), .Size = New Size(226, 20), .Text = Title})
        txtValue.Text = _Results.DiscountValue.ToString
        Controls.Add(txtValue)
        Controls.Add(lblMode)
        ShowMode()
        AddHandler lblMode.Click, Sub() ChangeMode()
        Dim cmdOK As New Button With {.Text = "&OK", .Location = New Point(62, 72), .Size = New Size(80, 28)}
        Dim cmdCancel As New Button With {.Text = "&Cancel", .Location = New Point(150, 72), .Size = New Size(80, 28)}
        AddHandler cmdOK.Click, Sub() Accept(txtValue.Text)
        AddHandler cmdCancel.Click, Sub() Close()
        Controls.Add(cmdOK) : Controls.Add(cmdCancel)
        AcceptButton = cmdOK : CancelButton = cmdCancel
    End Sub

    ''' <summary>Switches between a percentage and an amount (a click on [%] / [Rs.]).</summary>
    Public Sub ChangeMode()
        ' Toggling leaves the typed value alone, and only the mode and its label change. A toggled
        ' mode stays in the results even when the dialog is cancelled, so callers must check
        ' ReturnType.
        If _Results.DiscountType = AppEnums.PrecentageAmountModeID.PERCENTAGE Then
            _Results.DiscountType = AppEnums.PrecentageAmountModeID.AMOUNT
        Else
            _Results.DiscountType = AppEnums.PrecentageAmountModeID.PERCENTAGE
        End If
        ShowMode()
    End Sub

    Private Sub ShowMode()
        lblMode.Text = If(_Results.DiscountType = AppEnums.PrecentageAmountModeID.PERCENTAGE, "[%]", "[Rs.]")
    End Sub

    ''' <summary>Takes the value typed (what OK does); a negative value is refused.</summary>
    Public Sub Accept(ByVal Value As String)
        ' A negative entry keeps the dialog open with the focus on the box; text with no leading
        ' number parses as 0 and is accepted.
        If Val(Value) < 0 Then txtValue.Focus() : Exit Sub
        _Results.DiscountValue = Val(Value)
        _Results.ReturnType = MyReturnType.Succesfull
        Close()
    End Sub

    Public ReadOnly Property GetResults() As MyResults
        Get
            ' The structure is returned as a copy, so changes the caller makes to it do not reach
            ' the dialog.
            Return _Results
        End Get
    End Property

End Class
