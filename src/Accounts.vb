Imports LiveLineD20.DLLObjects

''' <summary>
''' A customer's account: the vouchers that credit settlements posted to it (AccountsLib) with the
''' running balance. Opened for the chosen customer, or with the list of members to choose from.
''' </summary>
Public Class Accounts
    Inherits Form

    Private ReadOnly cmbAccount As New ComboBox With {.Location = New Point(12, 12), .Width = 456, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly dgvLedger As New DataGridView With {.Location = New Point(12, 44), .Size = New Size(456, 300), .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    ''' <summary>The accounts of the table's rows, shown as "title [number]".</summary>
    Public Sub New(ByVal AccountTable As DataTable, ByVal IDField As String, ByVal TitleField As String, ByVal NumberField As String)
        Me.New()
        Dim MyList As New DataTable
        MyList.Columns.Add("AccountAutoID") : MyList.Columns.Add("AccountTitle")
        For Each MyRow As DataRow In AccountTable.Rows
            MyList.Rows.Add(MyRow(IDField).ToString, MyRow(TitleField).ToString & If(MyRow(NumberField).ToString = "", "", " [" & MyRow(NumberField).ToString & "]"))
        Next
        cmbAccount.DisplayMember = "AccountTitle"
        cmbAccount.ValueMember = "AccountAutoID"
        cmbAccount.DataSource = MyList
    End Sub

    ''' <summary>One account. The caller's third value (999) is kept by the real form; it is not used here.</summary>
    Public Sub New(ByVal AccountAutoID As String, ByVal AccountTitle As String, ByVal Unused As Integer)
        Me.New()
        Dim MyList As New DataTable
        MyList.Columns.Add("AccountAutoID") : MyList.Columns.Add("AccountTitle")
        MyList.Rows.Add(AccountAutoID, AccountTitle)
        cmbAccount.DisplayMember = "AccountTitle"
        cmbAccount.ValueMember = "AccountAutoID"
        cmbAccount.DataSource = MyList
    End Sub

    Private Sub New()
        Text = "Accounts"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        KeyPreview = True
        ClientSize = New Size(480, 392)
        Controls.Add(cmbAccount)
        Controls.Add(dgvLedger)
        Dim cmdClose As New Button With {.Text = "&Close", .Location = New Point(388, 354), .Size = New Size(80, 28)}
        AddHandler cmdClose.Click, Sub() Close()
        Controls.Add(cmdClose)
        CancelButton = cmdClose
        AddHandler cmbAccount.SelectedIndexChanged, Sub() ShowLedger()
        AddHandler Load, Sub() ShowLedger()
    End Sub

    Private Sub ShowLedger()
        Try
            If cmbAccount.SelectedValue Is Nothing Then Exit Sub
            dgvLedger.DataSource = AccountsLib.GetLedger(cmbAccount.SelectedValue.ToString)
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

End Class
