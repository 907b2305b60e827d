Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects

Public Class frmEnvironmentSettings
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ApplySkin()

    End Sub
#Region "Methods"
    'This  method is to used apply the skin
    Public Sub ApplySkin()
        ' Called from New after InitializeComponent, since the skin needs the controls to exist.
        Skin.SkinForm(Me)
        Skin.SkinPanel(pnlMain)
        Skin.SkinTitle(lblTitle)
        Skin.SkinLogo(picLogo)
    End Sub
#End Region


#Region "Form Event Handlers"

    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            SetDataToControls()

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the KeyDown event of the form.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.KeyEventArgs" /> instance containing the event data.</param>
    Private Sub KeyOperation(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' KeyPreview is set on the form, so these keys arrive here even while a check box has
            ' focus.
            Select Case e.KeyCode

                ' When only Ctrl is held, True converts to -1 and the And leaves Keys.Q; otherwise
                ' it gives Keys.None, so Q alone does not close. Escape closes with or without
                ' modifiers.
                Case (e.Modifiers = Keys.Control) And Keys.Q, Keys.Escape
                    Me.Close()

                Case (e.Modifiers = Keys.Control) And Keys.S
                    ' The handler ignores sender and e, so Nothing is passed.
                    UpdateSetting(Nothing, Nothing)

            End Select

        Catch ex As Exception
            ShowError(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Handles the Click event of the lblUpdate control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub UpdateSetting(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUpdate.Click
        Try
            ' Box N maps to SettingN; keep this order the same as in SetDataToControls. All ten
            ' are set before UpdateSettings saves them.
            With _Enivornment
                .Setting1 = chkSetting1.Checked
                .Setting2 = chkSetting2.Checked
                .Setting3 = chkSetting3.Checked
                .Setting4 = chkSetting4.Checked
                .Setting5 = chkSetting5.Checked
                .Setting6 = chkSetting6.Checked
                .Setting7 = chkSetting7.Checked
                .Setting8 = chkSetting8.Checked
                .Setting9 = chkSetting9.Checked
                .Setting10 = chkSetting10.Checked
                .UpdateSettings()
            End With
            ' Reached only when UpdateSettings does not throw.
            DisplayStatusMessage("Environment Setting Updated Successfully", lblStatus, Color.Green, True)
        Catch ex As Exception
            ShowError(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Check the boxes from the setting values.
    ''' </summary>
    Private Sub SetDataToControls()
        Try

            With _Enivornment
                chkSetting1.Checked = .Setting1
                chkSetting2.Checked = .Setting2
                chkSetting3.Checked = .Setting3
                chkSetting4.Checked = .Setting4
                chkSetting5.Checked = .Setting5
                chkSetting6.Checked = .Setting6
                chkSetting7.Checked = .Setting7
                chkSetting8.Checked = .Setting8
                chkSetting9.Checked = .Setting9
                chkSetting10.Checked = .Setting10
            End With
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub


    ''' <summary>
    ''' Handles the Click event of the form close.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub FormClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExit.Click
        Me.Close()
    End Sub
#End Region

End Class
