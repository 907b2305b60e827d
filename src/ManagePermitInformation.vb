' Shows permit records in a grid so the user can search them, edit or add one, and pick one to
' hand back to the caller through GetResult. LoadForm fills the grid from the shared buffer, and
' SetDataToGrid replaces it with the rows from a query built from the search text. Opening a row
' loads it into objPermitInFormation and the input controls. UpdateData validates the inputs,
' writes them through SetDataToObject, then resets the inputs and reloads the grid. Choosing a row
' fills _Results and closes the form, while CloseForm clears _Results first, so the caller should
' read GetResult only after the form has closed.
Imports LiveLineD20


Public Class ManagePermitInformation

#Region "Variables"

    ''' <summary>
    ''' Record being edited. It is built with an empty ID for a new entry and with the grid row's ID
    ''' for an existing one, and UpdateData passes its ID to the uniqueness check.
    ''' </summary>
    Private objPermitInFormation As PermitInformation

#End Region

#Region "Structures"

    ''' <summary>
    ''' Values handed back to the caller, all as strings. ExpiryDate holds the "dd MMM yyyy" text,
    ''' not a Date.
    ''' </summary>
    Public Structure MyReturnResults

        Dim PermitHolderName As String
        Dim PermitNumber As String
        Dim ReturnAutoID As String
        Dim ExpiryDate As String

    End Structure

#End Region

#Region "Properties"

    ''' <summary>
    ''' Because MyReturnResults is a Structure, the caller receives a copy, and its fields are
    ''' Nothing until a row is chosen.
    ''' </summary>
    Public ReadOnly Property GetResult() As MyReturnResults
        Get
            Return _Results
        End Get
    End Property

    Private _Results As MyReturnResults

#End Region

#Region "Procedures & Functions"

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because the skin calls need the controls to exist.
        ApplySkin()
    End Sub

    Private Sub ApplySkin()
        Try
            DLLObjects.Skin.SkinForm(Me)
            DLLObjects.Skin.SkinPanel(pnlMain)
            DLLObjects.Skin.SkinGrid(dgvSearchResult)
            DLLObjects.Skin.SkinTitle(lblTitle)
            DLLObjects.Skin.SkinCellHeader(lblPermitHolderNameCaption)
            DLLObjects.Skin.SkinCellHeader(lblPermitNumberCaption)
            DLLObjects.Skin.SkinCellHeader(lblExpiryDate)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub LoadForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            'INITIALIZE THE GLOBAL OJECTS
            objPermitInFormation = New PermitInformation("")

            'LOAD GRID
            dgvSearchResult.DataSource = DefaultModule.objBuffer.LoadPermitInformation()
            ' RowCount is the number of rows now bound to the grid, so the label always matches
            ' what is shown.
            lblResultCount.Text = dgvSearchResult.RowCount & " Permit Holder(s) Found."
            dgvSearchResult.Focus()

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub KeyOperations(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            Select Case e.KeyCode

                Case Keys.S And e.Modifiers = Keys.Control
                    UpdateData(Nothing, Nothing)

                Case Keys.F And e.Modifiers = Keys.Control
                    SetDataToGrid(Nothing, Nothing)

                Case Keys.N And e.Modifiers = Keys.Control
                    'Do Nothing

                Case Keys.E And e.Modifiers = Keys.Control
                    ' When the grid has focus, the current row is opened for editing; otherwise
                    ' the inputs are cleared for a new entry.
                    If dgvSearchResult.Focused Then
                        Call SetDataToControls(Nothing, Nothing)
                    Else
                        Call AddNew()
                    End If

                Case Keys.F3
                    txtSearch.Focus()

                Case Keys.F4
                    dgvSearchResult.Focus()

                Case Keys.Escape
                    CloseForm(Nothing, Nothing)

                ' Arrow keys move focus to the grid so they scroll its rows instead of acting on a
                ' text box.
                Case Keys.Up, Keys.Down
                    If Not dgvSearchResult.Focused Then
                        dgvSearchResult.Focus()
                    End If

            End Select
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        Try

            Select Case e.KeyCode
                Case Keys.Enter
                    Call SetDataToGrid(Nothing, Nothing)
            End Select
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub dgvSearchResult_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvSearchResult.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    ' With no rows, CurrentRow would be Nothing and the reads below would throw.
                    If dgvSearchResult.Rows.Count = 0 Then Exit Sub
                    _Results.ReturnAutoID = dgvSearchResult.Item("colPermitInformationAutoID", dgvSearchResult.CurrentRow.Index).Value.ToString
                    _Results.PermitHolderName = dgvSearchResult.Item("colPermitHolderName", dgvSearchResult.CurrentRow.Index).Value.ToString
                    ' The cell value is formatted as two-digit day, abbreviated month and
                    ' four-digit year, which matches what SelectPermitHolder returns.
                    _Results.ExpiryDate = Format((dgvSearchResult.Item("colExpiryDate", dgvSearchResult.CurrentRow.Index).Value), "dd MMM yyyy")
                    _Results.PermitNumber = dgvSearchResult.Item("colPermitNumber", dgvSearchResult.CurrentRow.Index).Value.ToString
                    Me.Close()
            End Select
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub dtpExpiryDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpExpiryDate.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    Call UpdateData(Nothing, Nothing)
            End Select
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub AddNew()
        Try

            ' The date comes from the database rather than the local clock.
            Dim _Date As Date = DLLObjects.DB.GetDateTime()

            txtPermitHolderName.Text = Nothing
            txtPermitNumber.Text = Nothing
            ' Formatting to "dd MMM yyyy" and converting back drops the time of day, so the picker
            ' shows today at midnight.
            dtpExpiryDate.Value = CDate(Format(_Date, "dd MMM yyyy"))

            ' A fresh blank object means the next save is not tied to the record edited before.
            objPermitInFormation = New PermitInformation("")

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub UpdateData(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUpdatePermitInformation.Click
        Try

            ' The checks run in order; the first failure shows a red message, focuses its control
            ' and exits before anything is saved.
            lblStatus.Text = Nothing

            'VALIDATE PERMIT HOLDER NAME
            If Not LiveLine20Functions.ValidateTextInput(txtPermitHolderName, "Enter Permit Holder Name", lblStatus, LiveLine20Functions.InputType.Alphabet_OnlySpace) Then
                Exit Sub
            End If

            'VALIDATE PERMIT NUMBER  
            If txtPermitNumber.Text.Trim = "" Then
                LiveLine20Functions.DisplayStatusMessage("Enter Permit Number", lblStatus, Color.Red)
                txtPermitNumber.Focus()
                Exit Sub
            End If

            'VALIDATE EXPIRY DATE
            If DateDiff(DateInterval.Day, dtpExpiryDate.Value, DLLObjects.DB.GetDateTime) > 0 Then
                LiveLine20Functions.DisplayStatusMessage("Enter Valid Expiry Date", lblStatus, Color.Red)
                dtpExpiryDate.Focus()
                Exit Sub
            End If

            'VALIDATE UNIQUE PERMIT NUMBER
            If DLLObjects.DB.CheckUnique("tblPermitInformation", "PermitInformationAutoID", objPermitInFormation.PermitInformationAutoID, "PermitNumber", txtPermitNumber.Text.Trim) Then
                LiveLine20Functions.DisplayStatusMessage("Permit Number '" & txtPermitNumber.Text.Trim & "' Already Exits.", lblStatus, Color.Red)
                txtPermitNumber.Focus()
                Exit Sub
            End If

            'SAVE INFORMATION
            Call SetDataToObject()

            'REFRESH DATA 
            Call SetDataToGrid(Nothing, Nothing)

            'SELECT ROW
            For Each dataRow As DataGridViewRow In dgvSearchResult.Rows
                ' The row is matched on holder name, not permit number, and the first match wins.
                If dataRow.Cells("colPermitHolderName").Value = objPermitInFormation.PermitHolderName Then
                    dgvSearchResult.CurrentCell = dgvSearchResult("colPermitHolderName", dataRow.Index)
                    dgvSearchResult.CurrentRow.Selected = True
                    Exit For
                End If
            Next

            'SHOW STATUS MESSAGE
            LiveLine20Functions.DisplayStatusMessage("Permit Information Updated Successfully.", lblStatus, Color.Green)

            'RESET CURRENT CATEGRY
            Call AddNew()

            'LOAD GRID
            dgvSearchResult.DataSource = DefaultModule.objBuffer.LoadPermitInformation()
            lblResultCount.Text = dgvSearchResult.RowCount & " Permit Holder(s) Found."


        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Errors are passed on to UpdateData, which shows them and stops before the refresh and its
    ''' success message.
    ''' </summary>
    Private Sub SetDataToObject()
        Try
            objPermitInFormation.PermitHolderName = txtPermitHolderName.Text.Trim
            objPermitInFormation.PermitNumber = txtPermitNumber.Text.Trim
            ' Stores the date only, with its time of day removed the same way as in AddNew.
            objPermitInFormation.ExpiryDate = CDate(Format(dtpExpiryDate.Value, "dd MMM yyyy"))
            objPermitInFormation.Update()
        Catch ex As Exception
            ' Errors are rethrown so that UpdateData stops before the grid refresh and the success
            ' message.
            Throw
        End Try
    End Sub

    Private Sub SetDataToControls(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvSearchResult.DoubleClick
        Try
            lblStatus.Text = Nothing
            If dgvSearchResult.Rows.Count = 0 Then Exit Sub

            ' The ID from the selected row is passed to the constructor, and the object's
            ' properties then fill the inputs.
            objPermitInFormation = New PermitInformation(dgvSearchResult.Item("colPermitInformationAutoID", dgvSearchResult.CurrentRow.Index).Value.ToString)

            txtPermitHolderName.Text = objPermitInFormation.PermitHolderName
            txtPermitNumber.Text = objPermitInFormation.PermitNumber
            dtpExpiryDate.Value = objPermitInFormation.ExpiryDate


            txtPermitHolderName.Focus()

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub SetDataToGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSearch.Click
        Try

            lblStatus.Text = Nothing

            'LOAD QUERY AND REPLACE DATA 
            Dim varQuery As String = DLLObjects.LoadQuery.GetQuery(67)
            ' The placeholder token varSearch is replaced with the trimmed search text, and single
            ' quotes are doubled (ab'c becomes ab''c) so the text stays inside a SQL string
            ' literal.
            varQuery = varQuery.Replace("varSearch", txtSearch.Text.Trim.Replace("'", "''"))

            'EXECUTE QUERY
            Dim varResults As DataTable = DLLObjects.DB.ExecuteQuery(varQuery)

            'VALIDATE FOCUS
            If varResults.Rows.Count > 0 Then
                dgvSearchResult.Focus()
            Else
                txtSearch.Focus()
            End If

            'BIND DATA
            dgvSearchResult.DataSource = varResults
            lblResultCount.Text = dgvSearchResult.RowCount & " Permit Holder(s) Found."

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub LostFocusForTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.LostFocus _
        , txtPermitHolderName.LostFocus, txtPermitNumber.LostFocus
        ' Restyles the text box that lost focus, using the same helper as GotFocusForTextBox with
        ' a different second argument.
        DLLObjects.Skin.SetHoverColor(sender, 1)
    End Sub

    Private Sub GotFocusForTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.GotFocus _
       , txtPermitHolderName.GotFocus, txtPermitNumber.GotFocus
        DLLObjects.Skin.SetHoverColor(sender, 0)
    End Sub

    Private Sub SelectPermitHolder(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSelect.Click
        Try

            If dgvSearchResult.Rows.Count = 0 Then Exit Sub
            ' Gives the same result as pressing Enter in the grid, but is triggered by clicking
            ' lblSelect.
            _Results.ReturnAutoID = dgvSearchResult.Item("colPermitInformationAutoID", dgvSearchResult.CurrentRow.Index).Value.ToString
            _Results.PermitHolderName = dgvSearchResult.Item("colPermitHolderName", dgvSearchResult.CurrentRow.Index).Value.ToString
            _Results.ExpiryDate = Format((dgvSearchResult.Item("colExpiryDate", dgvSearchResult.CurrentRow.Index).Value), "dd MMM yyyy")
            _Results.PermitNumber = dgvSearchResult.Item("colPermitNumber", dgvSearchResult.CurrentRow.Index).Value.ToString
            Me.Close()

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub SelectionofRowFromGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDown.Click, lblUp.Click
        Try
            lblStatus.Text = Nothing
            ' The grid gets focus first so that the sent page keys reach it.
            dgvSearchResult.Focus()
            Dim obj As Label = CType(sender, Label)
            ' A Tag of "-1" pages up, and any other Tag pages down.
            If obj.Tag = "-1" Then
                SendKeys.Send("{PGUP}")
            Else
                SendKeys.Send("{PGDN}")
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblReturn.Click
        Try
            ' Clearing every field tells the caller that the form closed without a selection.
            _Results.ReturnAutoID = Nothing
            _Results.PermitHolderName = Nothing
            _Results.ExpiryDate = Nothing
            _Results.PermitNumber = Nothing
            Me.Close()
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

#End Region

End Class
