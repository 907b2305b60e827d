' Stand-in for the outside LiveLineD20 framework: Skin20 (DLLObjects.Skin), the colour theme the forms apply,
' with fixed plain colours. Written from the callers in src/.

Namespace LiveLineD20

    Public Class Skin20

        Public Enum FocusType
            Enter = 0
            GotFocus = 0
            Leave = 1
            LostFocus = 1
        End Enum

        Public Class SkinColors
            Public ReadOnly Property TitleColor As Color = Color.FromArgb(0, 70, 140)
            Public ReadOnly Property SubTitleColor As Color = Color.FromArgb(90, 90, 90)
            Public ReadOnly Property PanelBackGroundColor As Color = Color.FromArgb(240, 244, 248)
            Public ReadOnly Property TextNarrationColor As Color = Color.FromArgb(255, 255, 230)
            Public ReadOnly Property GridSelectedBackGroundColor As Color = Color.FromArgb(0, 100, 180)
            Public ReadOnly Property GridSelectedForeColor As Color = Color.White
            Public ReadOnly Property FormBackGroundColor As Color = Color.White
            Public ReadOnly Property HoverColor As Color = Color.FromArgb(255, 250, 205)
            Public ReadOnly Property LogoImage As Image = Nothing
            Public ReadOnly Property ButtonBackGroundImage As Image = Nothing
        End Class

        Public Shared ReadOnly Property MySkin As New SkinColors

        Public Sub SkinForm(ByVal form As Form)
            form.BackColor = MySkin.FormBackGroundColor
            ' Mono docks a designer panel's children before the form's font scaling moves them (a label docked
            ' Right lands outside the panel), so every container is laid out again once the form is shown.
            AddHandler form.Shown, Sub() LayOutAgain(form)
        End Sub

        Private Sub LayOutAgain(ByVal parent As Control)
            For Each child As Control In parent.Controls
                LayOutAgain(child)
            Next
            parent.PerformLayout()
        End Sub

        Public Sub SkinPanel(ByVal panel As Control, Optional ByVal unused As Object = Nothing)
            panel.BackColor = MySkin.PanelBackGroundColor
        End Sub

        Public Sub SkinTitle(ByVal label As Control, Optional ByVal font As Font = Nothing)
            label.ForeColor = MySkin.TitleColor
            If font IsNot Nothing Then label.Font = font Else label.Font = New Font(label.Font, FontStyle.Bold)
        End Sub

        Public Sub SkinSubTitle(ByVal label As Control, Optional ByVal unused As Object = Nothing)
            label.ForeColor = MySkin.SubTitleColor
        End Sub

        Public Sub SkinCellHeader(ByVal label As Control, Optional ByVal unused As Object = Nothing)
            label.BackColor = MySkin.GridSelectedBackGroundColor
            label.ForeColor = MySkin.GridSelectedForeColor
        End Sub

        Public Sub SkinGrid(ByVal grid As DataGridView, Optional ByVal unused As Object = Nothing)
            grid.BackgroundColor = MySkin.PanelBackGroundColor
            grid.EnableHeadersVisualStyles = False
            grid.ColumnHeadersDefaultCellStyle.BackColor = MySkin.GridSelectedBackGroundColor
            grid.ColumnHeadersDefaultCellStyle.ForeColor = MySkin.GridSelectedForeColor
            grid.DefaultCellStyle.SelectionBackColor = MySkin.GridSelectedBackGroundColor
            grid.DefaultCellStyle.SelectionForeColor = MySkin.GridSelectedForeColor
        End Sub

        Public Sub SkinLogo(ByVal picture As PictureBox)
            picture.Image = MySkin.LogoImage
        End Sub

        ''' <summary>Highlights a focused input (Enter/GotFocus = 0) and restores it on Leave/LostFocus = 1.</summary>
        Public Sub SetHoverColor(ByVal sender As Object, ByVal type As FocusType)
            Dim c As Control = TryCast(sender, Control)
            If c Is Nothing Then Exit Sub
            c.BackColor = If(type = FocusType.Enter, MySkin.HoverColor, SystemColors.Window)
        End Sub

    End Class

End Namespace
