' Stand-in for the outside LiveLineD20 framework: the small general dialogs (MessageBox2, ShowChoice,
' NumericInputBox, SingleLineInput, ShowSearch, CashDrawer, About, LiveLineFrameWorkManagementStudio), built in
' code. With DORDERO_NO_UI=1 (or no interactive session) ShowDialog shows nothing and returns Cancel
' (MessageBox2: see HeadlessAnswer). Written from the callers in src/.

Namespace LiveLineD20

    Friend Module DialogKit
        Friend Sub Setup(ByVal f As Form, ByVal title As String, ByVal w As Integer, ByVal h As Integer)
            f.Text = title
            f.FormBorderStyle = FormBorderStyle.FixedDialog
            f.StartPosition = FormStartPosition.CenterScreen
            f.MaximizeBox = False
            f.MinimizeBox = False
            f.ShowInTaskbar = False
            f.KeyPreview = True
            f.ClientSize = New Size(w, h)
        End Sub

        Friend Function AddLabel(ByVal f As Control, ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, Optional ByVal h As Integer = 20) As Label
            Dim c As New Label With {.Text = text, .Location = New Point(x, y), .Size = New Size(w, h)}
            f.Controls.Add(c)
            Return c
        End Function

        Friend Function AddText(ByVal f As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, Optional ByVal password As Boolean = False) As TextBox
            Dim c As New TextBox With {.Location = New Point(x, y), .Width = w}
            If password Then c.UseSystemPasswordChar = True
            f.Controls.Add(c)
            Return c
        End Function

        Friend Function AddButton(ByVal f As Control, ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal click As EventHandler, Optional ByVal w As Integer = 90) As Button
            Dim c As New Button With {.Text = text, .Location = New Point(x, y), .Size = New Size(w, 28)}
            AddHandler c.Click, click
            f.Controls.Add(c)
            Return c
        End Function

        Friend Function AddGrid(ByVal f As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As DataGridView
            Dim g As New DataGridView With {.Location = New Point(x, y), .Size = New Size(w, h), .ReadOnly = True, .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False,
                .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            f.Controls.Add(g)
            Return g
        End Function

        Friend Function Text(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function
    End Module

    ''' <summary>A dialog that shows nothing and answers Cancel when no window may be shown (NoUI).</summary>
    Public Class HeadlessDialog
        Inherits Form

        Public Shadows Function ShowDialog() As DialogResult
            If NoUI() Then Return DialogResult.Cancel
            Return MyBase.ShowDialog()
        End Function
    End Class

    Public Class MessageBox2
        Inherits Form

        Public Enum MessageIcons
            Information = 1
            Info = 1
            COMPLETE = 2
            QUESTION = 3
            QuestionMark = 3
            CONFIRM_REQUEST = 3
            Yes_No_Option = 3
            WARNING = 4
            FAIL = 5
            [STOP] = 5
        End Enum

        ''' <summary>What a Yes/No box answers when no window may be shown (OK-only boxes answer OK).</summary>
        Public Shared Property HeadlessAnswer As MyReturnType = MyReturnType.NO

        Private _Result As MyReturnType = MyReturnType.Cancel
        Private ReadOnly _YesNo As Boolean
        Private ReadOnly _Message As String

        ''' <summary>A Yes/No box for the question icons or when ask is True, else an OK box that closes itself
        ''' after seconds (when more than 0).</summary>
        Public Sub New(ByVal message As String, Optional ByVal title As String = "", Optional ByVal icon As MessageIcons = MessageIcons.Information,
                       Optional ByVal beep As Boolean = False, Optional ByVal seconds As Integer = 0, Optional ByVal unused As Object = Nothing, Optional ByVal ask As Boolean = False)
            _Message = message
            _YesNo = (icon = MessageIcons.QUESTION) OrElse ask
            Setup(Me, If(String.IsNullOrEmpty(title), "DordeRo", title), 420, 170)
            Dim pic As New PictureBox With {.Location = New Point(12, 14), .Size = New Size(32, 32), .SizeMode = PictureBoxSizeMode.StretchImage}
            Select Case icon
                Case MessageIcons.QUESTION : pic.Image = SystemIcons.Question.ToBitmap()
                Case MessageIcons.WARNING : pic.Image = SystemIcons.Warning.ToBitmap()
                Case MessageIcons.FAIL : pic.Image = SystemIcons.Error.ToBitmap()
                Case Else : pic.Image = SystemIcons.Information.ToBitmap()
            End Select
            Controls.Add(pic)
            AddLabel(Me, message, 56, 14, 350, 100)
            If _YesNo Then
                AcceptButton = AddButton(Me, "&Yes", 214, 128, Sub() Finish(MyReturnType.Yes))
                CancelButton = AddButton(Me, "&No", 314, 128, Sub() Finish(MyReturnType.NO))
            Else
                AcceptButton = AddButton(Me, "&OK", 314, 128, Sub() Finish(MyReturnType.OK))
                CancelButton = AcceptButton
                If seconds > 0 Then
                    Dim t As New Timer With {.Interval = seconds * 1000}
                    AddHandler t.Tick, Sub()
                                          t.Stop()
                                          Finish(MyReturnType.OK)
                                      End Sub
                    AddHandler Shown, Sub() t.Start()
                End If
            End If
            If beep AndAlso Not NoUI() Then
                Try : Media.SystemSounds.Beep.Play() : Catch : End Try
            End If
        End Sub

        Private Sub Finish(ByVal result As MyReturnType)
            _Result = result
            Close()
        End Sub

        Public Shadows Function ShowDialog() As DialogResult
            If NoUI() Then
                Console.Error.WriteLine("[MessageBox2] " & Text & ": " & _Message)
                _Result = If(_YesNo, HeadlessAnswer, MyReturnType.OK)
                Return DialogResult.OK
            End If
            Return MyBase.ShowDialog()
        End Function

        Public ReadOnly Property GetResults As MyReturnType
            Get
                Return _Result
            End Get
        End Property
    End Class

    Public Class ShowChoice
        Inherits HeadlessDialog

        Public Enum FORM_MODE
            SINGLE_SELECTION = 0
            ONLY_LIST
            CHOICE_MODE
            ENTRY_FORM
            LIST_MODE
            SENDDATASOURCE
            Selection_Choice
            FORM
            LISTING_STATIC
            POPUP
            SIMPLE
        End Enum

        Public Structure MyResults
            Public ReturnType As MyReturnType
            Public ReturnValue As String
            Public ReturnTitle As String
        End Structure

        Private _Results As New MyResults With {.ReturnType = MyReturnType.Cancel}
        Private ReadOnly _List As ListBox
        Private ReadOnly _ValueField As String
        Private ReadOnly _TitleField As String

        ''' <summary>Lists titleField of the rows; the chosen row gives ReturnValue (valueField) and ReturnTitle.
        ''' currentValue (a value or a title) is selected first. The Booleans are accepted and ignored.</summary>
        Public Sub New(ByVal title As String, Optional ByVal mode As FORM_MODE = 0, Optional ByVal table As DataTable = Nothing,
                       Optional ByVal valueField As String = "", Optional ByVal titleField As String = "", Optional ByVal flag1 As Boolean = False,
                       Optional ByVal flag2 As Boolean = False, Optional ByVal currentValue As String = Nothing, Optional ByVal flag3 As Boolean = False)
            _ValueField = valueField
            _TitleField = titleField
            Setup(Me, title, 320, 380)
            _List = New ListBox With {.Location = New Point(10, 10), .Size = New Size(300, 320), .IntegralHeight = False}
            Controls.Add(_List)
            If table IsNot Nothing Then
                For Each r As DataRow In table.Rows
                    Dim item As New ChoiceItem With {.Value = If(table.Columns.Contains(valueField), DialogKit.Text(r(valueField)), ""),
                                                     .Title = If(table.Columns.Contains(titleField), DialogKit.Text(r(titleField)), "")}
                    _List.Items.Add(item)
                    If currentValue IsNot Nothing AndAlso (item.Value = currentValue OrElse item.Title = currentValue) Then _List.SelectedItem = item
                Next
            End If
            If _List.SelectedIndex < 0 AndAlso _List.Items.Count > 0 Then _List.SelectedIndex = 0
            AddHandler _List.DoubleClick, Sub() Choose()
            AcceptButton = AddButton(Me, "&Select", 120, 342, Sub() Choose())
            CancelButton = AddButton(Me, "&Cancel", 220, 342, Sub() Close())
        End Sub

        Private Class ChoiceItem
            Public Value As String
            Public Title As String
            Public Overrides Function ToString() As String
                Return Title
            End Function
        End Class

        ''' <summary>Chooses the row at index (what the Select button does with the selected row).</summary>
        Public Sub Choose(Optional ByVal index As Integer = -1)
            If index < 0 Then index = _List.SelectedIndex
            If index < 0 OrElse index >= _List.Items.Count Then Exit Sub
            Dim item As ChoiceItem = DirectCast(_List.Items(index), ChoiceItem)
            _Results = New MyResults With {.ReturnType = MyReturnType.SELECTED, .ReturnValue = item.Value, .ReturnTitle = item.Title}
            Close()
        End Sub

        Public ReadOnly Property GetResults As MyResults
            Get
                Return _Results
            End Get
        End Property
    End Class

    Public Class NumericInputBox
        Inherits HeadlessDialog

        Public Structure MyResults
            Public ReturnType As MyReturnType
            Public ReturnValue As Double
        End Structure

        Private _Results As MyResults
        Private ReadOnly _Box As TextBox

        Public Sub New(ByVal title As String, Optional ByVal defaultValue As Object = 0, Optional ByVal unused As Object = Nothing)
            _Results = New MyResults With {.ReturnType = MyReturnType.Cancel, .ReturnValue = Val(DialogKit.Text(defaultValue).Replace(",", ""))}
            Setup(Me, title, 260, 90)
            AddLabel(Me, title, 10, 10, 240)
            _Box = AddText(Me, 10, 32, 240)
            _Box.TextAlign = HorizontalAlignment.Right
            _Box.Text = _Results.ReturnValue.ToString(CultureInfo.InvariantCulture)
            AddHandler _Box.KeyPress, Sub(s, e)
                                          If Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "."c OrElse e.KeyChar = "-"c OrElse Char.IsControl(e.KeyChar)) Then e.Handled = True
                                      End Sub
            AcceptButton = AddButton(Me, "&OK", 60, 58, Sub() Accept(_Box.Text))
            CancelButton = AddButton(Me, "&Cancel", 160, 58, Sub() Close())
        End Sub

        ''' <summary>Takes the number typed (what the OK button does).</summary>
        Public Sub Accept(ByVal value As String)
            _Results = New MyResults With {.ReturnType = MyReturnType.OK, .ReturnValue = Val(If(value, "").Replace(",", ""))}
            Close()
        End Sub

        Public ReadOnly Property GetResults As MyResults
            Get
                Return _Results
            End Get
        End Property
    End Class

    Public Class SingleLineInput
        Inherits HeadlessDialog

        Private _Result As String = Nothing
        Private ReadOnly _Box As TextBox

        Public Sub New(ByVal title As String, Optional ByVal defaultValue As String = Nothing, Optional ByVal maxLength As Integer = 50)
            Setup(Me, title, 320, 90)
            AddLabel(Me, title, 10, 10, 300)
            _Box = AddText(Me, 10, 32, 300)
            If maxLength > 0 Then _Box.MaxLength = maxLength
            _Box.Text = If(defaultValue, "")
            AcceptButton = AddButton(Me, "&OK", 120, 58, Sub() Accept(_Box.Text))
            CancelButton = AddButton(Me, "&Cancel", 220, 58, Sub() Close())
        End Sub

        ''' <summary>Takes the text (trimmed; Nothing when empty), what the OK button does.</summary>
        Public Sub Accept(ByVal value As String)
            _Result = If(String.IsNullOrWhiteSpace(value), Nothing, value.Trim())
            Close()
        End Sub

        ''' <summary>The text entered, or Nothing when cancelled.</summary>
        Public ReadOnly Property GetResult As String
            Get
                Return _Result
            End Get
        End Property
    End Class

    Public Class ShowSearch
        Inherits HeadlessDialog

        Public Structure MyResults
            Public ReturnType As MyReturnType
            Public ReturnColumnID As String
            Public ReturnColumnValue1 As String
            Public ReturnColumnValue2 As String
        End Structure

        Private _Results As New MyResults With {.ReturnType = MyReturnType.Cancel}
        Private ReadOnly _View As DataTable
        Private ReadOnly _Grid As DataGridView
        Private ReadOnly _Search As TextBox

        ''' <summary>A searchable two-column list of value1Field / value2Field; the chosen row gives idField and both
        ''' values. searchText (9th argument) is typed into the search box first.</summary>
        Public Sub New(ByVal title As String, ByVal table As DataTable, ByVal caption1 As String, ByVal caption2 As String, ByVal idField As String,
                       ByVal value1Field As String, ByVal value2Field As String, Optional ByVal flag As Boolean = False, Optional ByVal searchText As Object = Nothing)
            Setup(Me, title, 480, 420)
            _View = New DataTable
            _View.Columns.Add("ID") : _View.Columns.Add(caption1) : _View.Columns.Add(caption2)
            If table IsNot Nothing Then
                For Each r As DataRow In table.Rows
                    _View.Rows.Add(DialogKit.Text(r(idField)), DialogKit.Text(r(value1Field)), DialogKit.Text(r(value2Field)))
                Next
            End If
            AddLabel(Me, "Search", 10, 13, 60)
            _Search = AddText(Me, 70, 10, 400)
            _Grid = AddGrid(Me, 10, 40, 460, 330)
            _Grid.DataSource = _View
            AddHandler _Grid.DataBindingComplete, Sub() If _Grid.Columns.Count > 0 Then _Grid.Columns(0).Visible = False
            AddHandler _Search.TextChanged, Sub() Filter(_Search.Text)
            AddHandler _Grid.CellDoubleClick, Sub() Choose()
            AcceptButton = AddButton(Me, "&Select", 280, 382, Sub() Choose())
            CancelButton = AddButton(Me, "&Cancel", 380, 382, Sub() Close())
            If searchText IsNot Nothing Then _Search.Text = searchText.ToString()
        End Sub

        ''' <summary>Keeps the rows whose value1 or value2 contains the text.</summary>
        Public Sub Filter(ByVal text As String)
            Dim t As String = If(text, "").Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            _View.DefaultView.RowFilter = If(t = "", "", "[" & _View.Columns(1).ColumnName & "] LIKE '%" & t & "%' OR [" & _View.Columns(2).ColumnName & "] LIKE '%" & t & "%'")
        End Sub

        ''' <summary>Chooses the index-th visible row (default: the selected one), what the Select button does.</summary>
        Public Sub Choose(Optional ByVal index As Integer = -1)
            If index < 0 AndAlso _Grid.CurrentRow IsNot Nothing Then index = _Grid.CurrentRow.Index
            If index < 0 Then index = 0
            If index >= _View.DefaultView.Count Then Exit Sub
            Dim r As DataRowView = _View.DefaultView(index)
            _Results = New MyResults With {.ReturnType = MyReturnType.Retrieved, .ReturnColumnID = r(0).ToString(), .ReturnColumnValue1 = r(1).ToString(), .ReturnColumnValue2 = r(2).ToString()}
            Close()
        End Sub

        Public ReadOnly Property GetResults As MyResults
            Get
                Return _Results
            End Get
        End Property
    End Class

    ''' <summary>Shows the amount to collect, takes the cash tendered and shows the change. Opens no drawer.</summary>
    Public Class CashDrawer
        Inherits HeadlessDialog

        Public Structure MyResults
            Public ReturnType As MyReturnType
            Public TenderedAmount As Double
        End Structure

        Private _Results As New MyResults With {.ReturnType = MyReturnType.OperationCancelled}
        Private ReadOnly _Amount As Double

        Public Sub New(ByVal amount As Double)
            _Amount = amount
            Setup(Me, "Cash", 280, 150)
            AddLabel(Me, "Amount", 10, 12, 100)
            AddLabel(Me, amount.ToString("N2", CultureInfo.InvariantCulture), 120, 12, 150).TextAlign = ContentAlignment.MiddleRight
            AddLabel(Me, "Tendered", 10, 44, 100)
            Dim tender As TextBox = AddText(Me, 120, 42, 150)
            tender.TextAlign = HorizontalAlignment.Right
            AddLabel(Me, "Change", 10, 76, 100)
            Dim change As Label = AddLabel(Me, "0.00", 120, 76, 150)
            change.TextAlign = ContentAlignment.MiddleRight
            AddHandler tender.TextChanged, Sub() change.Text = Math.Max(0, Val(tender.Text) - _Amount).ToString("N2", CultureInfo.InvariantCulture)
            AcceptButton = AddButton(Me, "&OK", 80, 112, Sub() Accept(Val(tender.Text)))
            CancelButton = AddButton(Me, "&Cancel", 180, 112, Sub() Close())
        End Sub

        ''' <summary>Accepts the tender (0 = exact amount), what the OK button does.</summary>
        Public Sub Accept(Optional ByVal tendered As Double = 0)
            _Results = New MyResults With {.ReturnType = MyReturnType.OperationSuccess_OK, .TenderedAmount = If(tendered <= 0, _Amount, tendered)}
            Close()
        End Sub

        Public ReadOnly Property GetResults As MyResults
            Get
                Return _Results
            End Get
        End Property
    End Class

    Public Class About
        Inherits HeadlessDialog

        Public Sub New()
            Setup(Me, "About", 360, 120)
            AddLabel(Me, "DordeRo restaurant point of sale" & vbNewLine & "Framework: LiveLineD20 stand-in" & vbNewLine &
                     "Machine: " & DLLObjects.License.Info.LocalMACAddress, 12, 12, 336, 60)
            AcceptButton = AddButton(Me, "&OK", 258, 82, Sub() Close())
            CancelButton = AcceptButton
        End Sub

    End Class

    ''' <summary>The framework's own administration screen; in this stand-in a plain window.</summary>
    Public Class LiveLineFrameWorkManagementStudio
        Inherits HeadlessDialog

        Public Sub New()
            Setup(Me, "LiveLine Framework Management Studio", 420, 120)
            AddLabel(Me, "This is a stand-in for the framework's management screen. Users, rights, printers and invoice groups are managed from the configuration screen.", 12, 12, 396, 60)
            AcceptButton = AddButton(Me, "&Close", 318, 82, Sub() Close())
            CancelButton = AcceptButton
        End Sub

    End Class

End Namespace
