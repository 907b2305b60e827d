' Stand-in for the outside LiveLineD20 framework: the administration dialogs over the framework tables:
' AccessLog (ST_AccessLog), ContactsManager (ST_ContactManager, with clsContactManager.ContactSubType),
' UserManagement (ST_UP_UserInfo20, ST_UP_UserRights, titles from ST_UP_AccessRights), PrinterSetting (ST_PrinterSettings) and
' ManageInvoiceGroup (ST_InvoiceGroup). Each keeps its database work in Shared functions the form's buttons
' call. Written from the callers in src/.

Namespace LiveLineD20

    Public Class AccessLog
        Inherits HeadlessDialog

        Public Sub New(ByVal recordID As String)
            Setup(Me, "Access Log", 560, 340)
            Dim g As DataGridView = AddGrid(Me, 10, 10, 540, 284)
            AcceptButton = AddButton(Me, "&Close", 460, 304, Sub() Close())
            CancelButton = AcceptButton
            AddHandler Load, Sub() g.DataSource = GetLog(recordID)
        End Sub

        ''' <summary>The log rows of a record, newest first.</summary>
        Public Shared Function GetLog(ByVal recordID As String) As DataTable
            Return DLLObjects.DB.Query("SELECT l.LogDateTime AS `Date Time`, IFNULL(u.UserTitle,l.UserInfoAutoID) AS `User`, l.AuthenticationSignature AS `Signature` " &
                "FROM ST_AccessLog l LEFT JOIN ST_UP_UserInfo20 u ON u.UserInfoAutoID=l.UserInfoAutoID WHERE l.RecordID=@p0 ORDER BY l.LogDateTime DESC, l.AccessLogAutoID DESC", If(recordID, ""))
        End Function

    End Class

    Public Class clsContactManager
        ''' <summary>ST_ContactManager.ContactSubTypeID: 1 member, 3 staff (sale persons are staff).</summary>
        Public Enum ContactSubType
            MEMBER = 1
            STAFF_MEMBER = 3
            Sales_Person = 3
        End Enum
    End Class

    Public Class ContactsManager
        Inherits HeadlessDialog

        Private _SubType As Integer
        Private _ContactID As String
        Private ReadOnly _Grid As DataGridView
        Private ReadOnly _Title As TextBox
        Private ReadOnly _Membership As TextBox
        Private ReadOnly _Address As TextBox
        Private ReadOnly _Status As Label

        Public Sub New(ByVal subType As clsContactManager.ContactSubType)
            Me.New(CInt(subType), Nothing)
        End Sub

        ''' <summary>Opens the contact with this ContactManagerAutoID (among the contacts of its kind).</summary>
        Public Sub New(ByVal contactID As String)
            Me.New(0, contactID)
        End Sub

        Private Sub New(ByVal subType As Integer, ByVal contactID As String)
            _SubType = subType
            _ContactID = contactID
            Setup(Me, If(subType = clsContactManager.ContactSubType.MEMBER, "Members", "Contacts"), 560, 420)
            _Grid = AddGrid(Me, 10, 10, 540, 250)
            AddLabel(Me, "Name", 10, 274, 120) : _Title = AddText(Me, 140, 270, 410)
            AddLabel(Me, "Membership No.", 10, 304, 120) : _Membership = AddText(Me, 140, 300, 410)
            AddLabel(Me, "Address", 10, 334, 120) : _Address = AddText(Me, 140, 330, 410)
            _Status = AddLabel(Me, "", 10, 388, 250)
            AddButton(Me, "&New", 260, 384, Sub() Clear())
            AddButton(Me, "&Save", 355, 384, Sub() SaveClicked())
            CancelButton = AddButton(Me, "&Close", 450, 384, Sub() Close())
            AddHandler _Grid.SelectionChanged, Sub() ShowSelected()
            AddHandler Load, Sub() Reload()
        End Sub

        Private Sub Reload()
            If _SubType = 0 AndAlso Not String.IsNullOrEmpty(_ContactID) Then
                _SubType = CInt(Val(DLLObjects.DB.Scalar("SELECT ContactSubTypeID FROM ST_ContactManager WHERE ContactManagerAutoID=@p0", _ContactID)))
            End If
            _Grid.DataSource = GetContacts(_SubType)
            If _Grid.Columns.Contains("ContactManagerAutoID") Then _Grid.Columns("ContactManagerAutoID").Visible = False
            For Each r As DataGridViewRow In _Grid.Rows
                If r.Cells("ContactManagerAutoID").Value.ToString() = _ContactID Then _Grid.CurrentCell = r.Cells(1)
            Next
        End Sub

        Private Sub ShowSelected()
            If _Grid.CurrentRow Is Nothing OrElse _Grid.SelectedRows.Count = 0 Then Exit Sub   ' New clears the selection: no row is shown
            Dim r As DataGridViewRow = _Grid.CurrentRow
            _ContactID = DialogKit.Text(r.Cells("ContactManagerAutoID").Value)
            _Title.Text = DialogKit.Text(r.Cells("ContactTitle").Value)
            _Membership.Text = DialogKit.Text(r.Cells("MembershipNumber").Value)
            _Address.Text = DialogKit.Text(r.Cells("Address").Value)
        End Sub

        Private Sub Clear()
            _ContactID = Nothing
            _Grid.ClearSelection()
            _Title.Text = "" : _Membership.Text = "" : _Address.Text = ""
            _Title.Focus()
        End Sub

        Private Sub SaveClicked()
            If _Title.Text.Trim() = "" Then _Status.Text = "Enter a name." : Exit Sub
            _ContactID = SaveContact(_ContactID, _SubType, _Title.Text, _Membership.Text, _Address.Text)
            _Status.Text = "Saved."
            Reload()
        End Sub

        Public Shared Function GetContacts(ByVal subType As Integer) As DataTable
            Return DLLObjects.DB.Query("SELECT ContactManagerAutoID, ContactTitle, MembershipNumber, Address FROM ST_ContactManager WHERE IsDeleted=0 AND ContactSubTypeID=@p0 ORDER BY ContactTitle", subType)
        End Function

        ''' <summary>Adds (contactID empty: a new GUID key) or updates a contact; returns its ContactManagerAutoID.</summary>
        Public Shared Function SaveContact(ByVal contactID As String, ByVal subType As Integer, ByVal title As String, ByVal membershipNumber As String, ByVal address As String) As String
            If String.IsNullOrEmpty(contactID) Then
                contactID = Guid.NewGuid().ToString()
                DLLObjects.DB.Run("INSERT INTO ST_ContactManager(ContactManagerAutoID,ContactTitle,ContactSubTypeID,MembershipNumber,Address,IsDeleted) VALUES(@p0,@p1,@p2,@p3,@p4,0)",
                                  contactID, title.Trim(), subType, If(membershipNumber, "").Trim(), If(address, "").Trim())
            Else
                DLLObjects.DB.Run("UPDATE ST_ContactManager SET ContactTitle=@p1,MembershipNumber=@p2,Address=@p3 WHERE ContactManagerAutoID=@p0",
                                  contactID, title.Trim(), If(membershipNumber, "").Trim(), If(address, "").Trim())
            End If
            Return contactID
        End Function

    End Class

    Public Class UserManagement
        Inherits HeadlessDialog

        Private _UserID As String
        Private ReadOnly _Grid As DataGridView
        Private ReadOnly _Title As TextBox
        Private ReadOnly _Password As TextBox
        Private ReadOnly _Rights As CheckedListBox
        Private ReadOnly _Status As Label

        Public Sub New()
            Setup(Me, "Users", 660, 420)
            _Grid = AddGrid(Me, 10, 10, 250, 360)
            AddLabel(Me, "User name", 270, 14, 90) : _Title = AddText(Me, 360, 10, 290)
            AddLabel(Me, "Password", 270, 44, 90) : _Password = AddText(Me, 360, 40, 290, True)
            AddLabel(Me, "Rights", 270, 74, 90)
            _Rights = New CheckedListBox With {.Location = New Point(360, 74), .Size = New Size(290, 296), .CheckOnClick = True}
            Controls.Add(_Rights)
            _Status = AddLabel(Me, "", 10, 388, 250)
            AddButton(Me, "&New", 260, 384, Sub() Clear())
            AddButton(Me, "&Save", 355, 384, Sub() SaveClicked())
            CancelButton = AddButton(Me, "&Close", 450, 384, Sub() Close())
            AddHandler _Grid.SelectionChanged, Sub() ShowSelected()
            AddHandler Load, Sub()
                                 Dim titles As DataTable = DLLObjects.DB.Query("SELECT AccessRightID, AccessRightTitle FROM ST_UP_AccessRights")
                                 For Each r As Integer In GetRightIDs()
                                     Dim hit As DataRow() = titles.Select("AccessRightID=" & r)
                                     _Rights.Items.Add(New RightItem With {.ID = r, .Title = If(hit.Length > 0, DialogKit.Text(hit(0)(1)), "")})
                                 Next
                                 Reload()
                             End Sub
        End Sub

        Private Class RightItem
            Public ID As Integer
            Public Title As String
            Public Overrides Function ToString() As String
                Return (ID & "  " & Title).Trim()
            End Function
        End Class

        Private Sub Reload()
            _Grid.DataSource = GetUsers()
            If _Grid.Columns.Contains("UserInfoAutoID") Then _Grid.Columns("UserInfoAutoID").Visible = False
        End Sub

        Private Sub ShowSelected()
            If _Grid.CurrentRow Is Nothing OrElse _Grid.SelectedRows.Count = 0 Then Exit Sub   ' New clears the selection: no row is shown
            _UserID = DialogKit.Text(_Grid.CurrentRow.Cells("UserInfoAutoID").Value)
            _Title.Text = DialogKit.Text(_Grid.CurrentRow.Cells("UserTitle").Value)
            _Password.Text = ""
            Dim held As List(Of Integer) = GetUserRights(_UserID)
            For i As Integer = 0 To _Rights.Items.Count - 1
                _Rights.SetItemChecked(i, held.Contains(DirectCast(_Rights.Items(i), RightItem).ID))
            Next
        End Sub

        Private Sub Clear()
            _UserID = Nothing
            _Grid.ClearSelection()
            _Title.Text = "" : _Password.Text = ""
            For i As Integer = 0 To _Rights.Items.Count - 1
                _Rights.SetItemChecked(i, False)
            Next
            _Title.Focus()
        End Sub

        Private Sub SaveClicked()
            Try
                _UserID = SaveUser(_UserID, _Title.Text, _Password.Text, _Rights.CheckedItems.Cast(Of RightItem)().Select(Function(r) r.ID))
                _Status.Text = "Saved."
                Reload()
            Catch ex As ArgumentException
                _Status.Text = ex.Message
            End Try
        End Sub

        Public Shared Function GetUsers() As DataTable
            Return DLLObjects.DB.Query("SELECT UserInfoAutoID, UserTitle FROM ST_UP_UserInfo20 WHERE IsDeleted=0 ORDER BY UserTitle")
        End Function

        ''' <summary>The right numbers known to the framework: those of the rights list ST_UP_AccessRights and any held in ST_UP_UserRights.</summary>
        Public Shared Function GetRightIDs() As List(Of Integer)
            Return DLLObjects.DB.Query("SELECT AccessRightID FROM ST_UP_AccessRights UNION SELECT AccessRightID FROM ST_UP_UserRights ORDER BY AccessRightID").Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToList()
        End Function

        Public Shared Function GetUserRights(ByVal userInfoAutoID As String) As List(Of Integer)
            Return DLLObjects.DB.Query("SELECT AccessRightID FROM ST_UP_UserRights WHERE UserInfoAutoID=@p0", If(userInfoAutoID, "")).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToList()
        End Function

        ''' <summary>Adds (userInfoAutoID empty: a new GUID key, password required) or updates a user; an empty
        ''' password on update keeps the old one. The user's rights become exactly rights. Returns the UserInfoAutoID.</summary>
        Public Shared Function SaveUser(ByVal userInfoAutoID As String, ByVal userTitle As String, ByVal password As String, ByVal rights As IEnumerable(Of Integer)) As String
            If String.IsNullOrWhiteSpace(userTitle) Then Throw New ArgumentException("Enter a user name.")
            Dim db As DB30 = DLLObjects.DB
            If String.IsNullOrEmpty(userInfoAutoID) Then
                If String.IsNullOrEmpty(password) Then Throw New ArgumentException("Enter a password.")
                userInfoAutoID = Guid.NewGuid().ToString()
                db.Run("INSERT INTO ST_UP_UserInfo20(UserInfoAutoID,UserTitle,UserPassword,OrganizationID,LocationID,IsDeleted) VALUES(@p0,@p1,@p2,@p3,@p4,0)",
                       userInfoAutoID, userTitle.Trim(), UserInfo20.HashPassword(password), DLLObjects.CurrentUser.OrganizationID, DLLObjects.CurrentUser.LocationID)
            Else
                db.Run("UPDATE ST_UP_UserInfo20 SET UserTitle=@p1 WHERE UserInfoAutoID=@p0", userInfoAutoID, userTitle.Trim())
                If Not String.IsNullOrEmpty(password) Then db.Run("UPDATE ST_UP_UserInfo20 SET UserPassword=@p1 WHERE UserInfoAutoID=@p0", userInfoAutoID, UserInfo20.HashPassword(password))
            End If
            db.Run("DELETE FROM ST_UP_UserRights WHERE UserInfoAutoID=@p0", userInfoAutoID)
            For Each r As Integer In If(rights, Enumerable.Empty(Of Integer)()).Distinct()
                db.Run("INSERT INTO ST_UP_UserRights(UserInfoAutoID,AccessRightID) VALUES(@p0,@p1)", userInfoAutoID, r)
            Next
            Return userInfoAutoID
        End Function

    End Class

    Public Class PrinterSetting
        Inherits HeadlessDialog

        Private ReadOnly _Machines As ComboBox
        Private ReadOnly _Groups As ListBox
        Private ReadOnly _Printers As ComboBox
        Private ReadOnly _Status As Label
        Private _Map As DataTable

        ''' <summary>machines: rows with MachineID and MachineName.</summary>
        Public Sub New(ByVal machines As DataTable)
            Setup(Me, "Printer Settings", 460, 300)
            AddLabel(Me, "Machine", 10, 14, 80)
            _Machines = New ComboBox With {.Location = New Point(90, 10), .Width = 360, .DropDownStyle = ComboBoxStyle.DropDownList}
            Controls.Add(_Machines)
            If machines IsNot Nothing Then
                _Machines.DisplayMember = If(machines.Columns.Contains("MachineName"), "MachineName", "MachineID")
                _Machines.ValueMember = "MachineID"
                _Machines.DataSource = machines
            End If
            _Groups = New ListBox With {.Location = New Point(10, 44), .Size = New Size(440, 150), .IntegralHeight = False}
            Controls.Add(_Groups)
            AddLabel(Me, "Printer", 10, 208, 80)
            _Printers = New ComboBox With {.Location = New Point(90, 204), .Width = 360, .DropDownStyle = ComboBoxStyle.DropDown}
            _Printers.Items.Add("")
            For Each p As String In InstalledPrinters()
                _Printers.Items.Add(p)
            Next
            Controls.Add(_Printers)
            _Status = AddLabel(Me, "", 10, 266, 240)
            AddButton(Me, "&Save", 260, 262, Sub() SaveClicked())
            CancelButton = AddButton(Me, "&Close", 360, 262, Sub() Close())
            AddHandler _Machines.SelectedIndexChanged, Sub() ShowMap()
            AddHandler _Groups.SelectedIndexChanged, Sub()
                                                         If _Map Is Nothing OrElse _Groups.SelectedIndex < 0 Then Exit Sub
                                                         Dim name As String = DialogKit.Text(_Map.Rows(_Groups.SelectedIndex)("PrinterName"))
                                                         _Printers.Text = name
                                                     End Sub
            AddHandler Load, Sub() ShowMap()
        End Sub

        Private Function MachineID() As String
            Return DialogKit.Text(_Machines.SelectedValue)
        End Function

        Private Sub ShowMap()
            Dim keep As Integer = Math.Max(0, _Groups.SelectedIndex)
            _Map = GetMap(MachineID())
            _Groups.Items.Clear()
            For Each r As DataRow In _Map.Rows
                _Groups.Items.Add(r("PrintGroupTitle").ToString() & "  →  " & If(DialogKit.Text(r("PrinterName")) = "", "(none)", r("PrinterName").ToString()))
            Next
            If _Groups.Items.Count > 0 Then _Groups.SelectedIndex = Math.Min(keep, _Groups.Items.Count - 1)
        End Sub

        Private Sub SaveClicked()
            If _Groups.SelectedIndex < 0 OrElse MachineID() = "" Then Exit Sub
            SetPrinter(MachineID(), CInt(_Map.Rows(_Groups.SelectedIndex)("PrintGroupID")), _Printers.Text.Trim(), CInt(_Map.Rows(_Groups.SelectedIndex)("ReportID")))
            _Status.Text = "Saved."
            ShowMap()
        End Sub

        ''' <summary>The printers installed on this machine (System.Drawing.Printing); none when printing is unavailable.</summary>
        Public Shared Function InstalledPrinters() As List(Of String)
            Dim list As New List(Of String)
            Try
                For Each p As String In Drawing.Printing.PrinterSettings.InstalledPrinters
                    list.Add(p)
                Next
            Catch
            End Try
            Return list
        End Function

        ''' <summary>Each print group (ReportID -1), then each order-ticket counter (ST_Prompts 2021, ReportID the counter),
        ''' with the printer mapped for the machine ("" when none).</summary>
        Public Shared Function GetMap(ByVal machineID As String) As DataTable
            Dim dt As DataTable = clsPrinterSettings.Groups()
            dt.Columns.Add(New DataColumn("ReportID", GetType(Integer)) With {.DefaultValue = -1})
            Dim ticket As Integer = clsPrinterSettings.PRINT_GROUP.PRNGROUP_ORDER_TICKET
            For Each c As DataRow In DLLObjects.DB.Query("SELECT PromptValue, PromptTag FROM ST_Prompts WHERE PromptSeparator=@p0 AND IsDeleted=0 ORDER BY PromptPriority", ticket).Rows
                dt.Rows.Add(ticket, "Kitchen Order Ticket: " & c("PromptTag").ToString(), c("PromptValue"))
            Next
            dt.Columns.Add("PrinterName", GetType(String))
            Dim mapped As DataTable = DLLObjects.DB.Query("SELECT PrintGroupID, ReportID, PrinterName FROM ST_PrinterSettings WHERE MachineID=@p0", If(machineID, ""))
            For Each r As DataRow In dt.Rows
                Dim hit As DataRow() = mapped.Select("PrintGroupID=" & CInt(r("PrintGroupID")) & " AND ReportID=" & CInt(r("ReportID")))
                r("PrinterName") = If(hit.Length > 0, DialogKit.Text(hit(0)("PrinterName")), "")
            Next
            Return dt
        End Function

        ''' <summary>Maps the machine's print group (reportID -1) or a report of it (an order-ticket counter) to the printer;
        ''' an empty name removes the mapping.</summary>
        Public Shared Sub SetPrinter(ByVal machineID As String, ByVal printGroupID As Integer, ByVal printerName As String, Optional ByVal reportID As Integer = -1)
            If String.IsNullOrEmpty(printerName) Then
                DLLObjects.DB.Run("DELETE FROM ST_PrinterSettings WHERE MachineID=@p0 AND PrintGroupID=@p1 AND ReportID=@p2", machineID, printGroupID, reportID)
            Else
                DLLObjects.DB.Run("INSERT INTO ST_PrinterSettings(MachineID,PrintGroupID,PrinterName,ReportID) VALUES(@p0,@p1,@p2,@p3) ON DUPLICATE KEY UPDATE PrinterName=VALUES(PrinterName)", machineID, printGroupID, printerName, reportID)
            End If
        End Sub

    End Class

    Public Class ManageInvoiceGroup
        Inherits HeadlessDialog

        Private _GroupID As Integer
        Private ReadOnly _Grid As DataGridView
        Private ReadOnly _Boxes As New Dictionary(Of String, Control)
        Private ReadOnly _Status As Label
        Private Shared ReadOnly Fields As String() = {"InvoiceGroupTitle", "InvoicePrefix", "InvoiceTempletID", "InvoiceStartNumber", "InvoiceNumberFormat", "InvoiceStartDate", "InvoiceResetTypeID"}
        Private Shared ReadOnly Captions As String() = {"Title", "Prefix", "Template ID", "Start number", "Number digits", "Start date", "Reset type"}

        Public Sub New()
            Setup(Me, "Invoice Groups", 620, 420)
            _Grid = AddGrid(Me, 10, 10, 300, 360)
            For i As Integer = 0 To Fields.Length - 1
                AddLabel(Me, Captions(i), 320, 14 + i * 32, 110)
                If Fields(i) = "InvoiceStartDate" Then
                    Dim p As New DateTimePicker With {.Location = New Point(430, 10 + i * 32), .Width = 180, .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy"}
                    Controls.Add(p)
                    _Boxes(Fields(i)) = p
                Else
                    _Boxes(Fields(i)) = AddText(Me, 430, 10 + i * 32, 180)
                End If
            Next
            _Status = AddLabel(Me, "", 10, 388, 300)
            AddButton(Me, "&New", 320, 384, Sub() Clear())
            AddButton(Me, "&Save", 415, 384, Sub() SaveClicked())
            CancelButton = AddButton(Me, "&Close", 510, 384, Sub() Close())
            AddHandler _Grid.SelectionChanged, Sub() ShowSelected()
            AddHandler Load, Sub() Reload()
        End Sub

        Private Sub Reload()
            _Grid.DataSource = GetGroups()
            For Each c As DataGridViewColumn In _Grid.Columns
                c.Visible = (c.Name = "InvoiceGroupID" OrElse c.Name = "InvoiceGroupTitle")
            Next
        End Sub

        Private Sub ShowSelected()
            If _Grid.CurrentRow Is Nothing OrElse _Grid.SelectedRows.Count = 0 Then Exit Sub   ' New clears the selection: no row is shown
            Dim r As DataRowView = TryCast(_Grid.CurrentRow.DataBoundItem, DataRowView)
            If r Is Nothing Then Exit Sub
            _GroupID = CInt(r("InvoiceGroupID"))
            For Each f As String In Fields
                If TypeOf _Boxes(f) Is DateTimePicker Then
                    If Not IsDBNull(r(f)) Then DirectCast(_Boxes(f), DateTimePicker).Value = CDate(r(f))
                Else
                    _Boxes(f).Text = DialogKit.Text(r(f))
                End If
            Next
        End Sub

        Private Sub Clear()
            _GroupID = 0
            _Grid.ClearSelection()
            For Each f As String In Fields
                If Not TypeOf _Boxes(f) Is DateTimePicker Then _Boxes(f).Text = ""
            Next
        End Sub

        Private Sub SaveClicked()
            If _Boxes("InvoiceGroupTitle").Text.Trim() = "" Then _Status.Text = "Enter a title." : Exit Sub
            _GroupID = SaveGroup(_GroupID, _Boxes("InvoiceGroupTitle").Text, _Boxes("InvoicePrefix").Text, CInt(Val(_Boxes("InvoiceTempletID").Text)),
                                 CInt(Val(_Boxes("InvoiceStartNumber").Text)), CInt(Val(_Boxes("InvoiceNumberFormat").Text)),
                                 DirectCast(_Boxes("InvoiceStartDate"), DateTimePicker).Value.Date, CInt(Val(_Boxes("InvoiceResetTypeID").Text)))
            _Status.Text = "Saved."
            Reload()
        End Sub

        Public Shared Function GetGroups() As DataTable
            Return DLLObjects.DB.Query("SELECT InvoiceGroupID,InvoiceGroupTitle,InvoicePrefix,InvoiceTempletID,InvoiceStartNumber,InvoiceNumberFormat,InvoiceStartDate,InvoiceResetTypeID FROM ST_InvoiceGroup WHERE IsDeleted=0 ORDER BY InvoiceGroupID")
        End Function

        ''' <summary>Adds (groupID 0: the next free InvoiceGroupID) or updates an invoice group; returns its ID.</summary>
        Public Shared Function SaveGroup(ByVal groupID As Integer, ByVal title As String, ByVal prefix As String, ByVal templateID As Integer, ByVal startNumber As Integer,
                                         ByVal numberFormat As Integer, ByVal startDate As Date, ByVal resetTypeID As Integer) As Integer
            Dim db As DB30 = DLLObjects.DB
            If groupID <= 0 Then
                groupID = CInt(db.Scalar("SELECT IFNULL(MAX(InvoiceGroupID),0)+1 FROM ST_InvoiceGroup"))
                db.Run("INSERT INTO ST_InvoiceGroup(InvoiceGroupID,InvoiceGroupTitle,InvoicePrefix,InvoiceTempletID,InvoiceStartNumber,InvoiceNumberFormat,InvoiceStartDate,InvoiceResetTypeID,IsDeleted) VALUES(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0)",
                       groupID, title.Trim(), If(prefix, "").Trim(), templateID, startNumber, numberFormat, startDate, resetTypeID)
            Else
                db.Run("UPDATE ST_InvoiceGroup SET InvoiceGroupTitle=@p1,InvoicePrefix=@p2,InvoiceTempletID=@p3,InvoiceStartNumber=@p4,InvoiceNumberFormat=@p5,InvoiceStartDate=@p6,InvoiceResetTypeID=@p7 WHERE InvoiceGroupID=@p0",
                       groupID, title.Trim(), If(prefix, "").Trim(), templateID, startNumber, numberFormat, startDate, resetTypeID)
            End If
            Return groupID
        End Function

    End Class

End Namespace
