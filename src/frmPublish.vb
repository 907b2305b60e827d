Imports LiveLineD20.DLLObjects
Imports LiveLineD20
Imports System.Text
Imports System.IO

Public Class frmPublish
    Dim DBPublish As DB30
    Dim sMySQL As String = Nothing
    Private _ApplicationPath As String = AppDomain.CurrentDomain.BaseDirectory + "Environment\OnePOSMISConnectionString.SETTINGS"
    Dim LastPublishDateTime As Date = "01 Jan 1800 00:00"
    Dim MyConnectionString As String = Nothing
    Dim bUpdating As Boolean = False

#Region " APPLY SKIN "

    Public Sub New()
        InitializeComponent()
        ApplySkin()
    End Sub

    Private Sub ApplySkin()
        Try
            Skin.SkinForm(Me)
            Skin.SkinTitle(lblTitle)
            Skin.SkinPanel(pnlPublish)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

#End Region

#Region " LOAD "

    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            lblToDate.Text = Format(MyTodaysDate.AddDays(-1), "dd MMM yyyy")
            dtpTime.Value = Format(MyTodaysDate.AddDays(-1), "dd MMM yyyy 23:59:59")

            If File.Exists(_ApplicationPath) Then
                Dim sr As StreamReader = New StreamReader(_ApplicationPath)
                MyConnectionString = Decrypt(sr.ReadToEnd().Trim(), "YOUR_SETTINGS_KEY")
                sr.Close()
                sr.Dispose()
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

#End Region

#Region " SHORT CUTS "

    Private Sub KeyOperations(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    Close()
                Case e.Modifiers = Keys.Control And Keys.D1, e.Modifiers = Keys.Control And Keys.NumPad1
                    ShowModifyDate(lblToDate, Nothing)
                Case e.Modifiers = Keys.Control And Keys.Enter
                    PublishData(Nothing, Nothing)
            End Select
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

#End Region

#Region " SHOW DATE FORM "

    Private Sub ShowModifyDate(ByVal sender As Object, ByVal e As EventArgs) Handles lblToDate.Click
        Try
            Dim frm As New SelectMyDate
            frm.MyDateString = lblToDate.Text
            frm.ShowDialog()

            If frm.GetResults = DLLObjects.MyReturnType.Okay Then
                If frm.MyDate > MyTodaysDate Then Exit Sub
                lblToDate.Text = frm.MyDateString
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region

#Region " PUBLISH DATA "
    Private Sub PublishData(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPublish.Click
        Try
            If Not lblPublish.Enabled Then Exit Sub
            Dim DatetoPublish As DateTime = lblToDate.Text.Trim + " " + Format(dtpTime.Value, "HH:mm:ss")

            If DatetoPublish > MyTodaysDate Then
                Dim frm As New MessageBox2("Date must be less then or equal to Current Date", "DordeRo MIS", MessageBox2.MessageIcons.Warning, , 5)
                frm.ShowDialog()
                Exit Sub
            End If

            If DatetoPublish <= LastPublishDateTime Then
                Dim frm As New MessageBox2("Data Already Published", "DordeRo MIS", MessageBox2.MessageIcons.Warning, , 5)
                frm.ShowDialog()
                Exit Sub
            End If

            If objSetting.GlobalSetting.OutletID = "0" Or objSetting.GlobalSetting.OutletID = Nothing Then Exit Sub
            Dim Auth As New Authentication(650, False)
            Auth.ShowDialog()

            With Auth.GetResults
                If Not .ReturnType = DLLObjects.MyReturnType.Okay Then
                    Exit Sub
                End If
            End With

            If DB.GetRowCount("tblSettlement30", "IsSettled=0 AND InvoiceDate BETWEEN '" & Format(LastPublishDateTime, "dd MMM yyyy HH:mm:ss") & "' AND '" & Format(DatetoPublish, "dd MMM yyyy HH:mm:ss") & "'") > 0 Then
                Dim frm As New MessageBox2("Settle All Invoices Before Publish.", "Publish Failed", MessageBox2.MessageIcons.Warning, , 10)
                frm.ShowDialog()
                Exit Sub
            End If

            bUpdating = True

            If objSetting.GlobalSetting.SectionWiseMIS Then
                PublishDataSectionWise(DatetoPublish)
            Else
                PublishDataOutletWise(DatetoPublish)
            End If

            LastPublishDateTime = DatetoPublish
            lblLastPublishCaption.Text = Format(LastPublishDateTime, "dd MMM yyyy HH:mm")
            lblStatus.Text = "Updated Successfully..."
            Me.Close()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub PublishDataSectionWise(ByVal CurrentPublishDateTime As DateTime)
        Dim dtbSection As DataTable
        Dim dtbSale As DataTable
        Dim dtbCollection As DataTable
        Dim sMySQL As String
        Dim sbPublishSales As StringBuilder

        Try
            sMySQL = "SELECT SectionAutoID,SectionTitle FROM tblSection WHERE IsDeleted=0"
            dtbSection = DB.ExecuteQuery(sMySQL)

            For Each drSection As DataRow In dtbSection.Rows
                If DBPublish.GetRowCount("tblOutlet", "OutletAutoID='" & SqlLiteral(drSection("SectionAutoID")) & "'") = 0 Then
                    sMySQL = "INSERT INTO [tblOutlet](OutletAutoID,OutletTitle,LastPublishDate,IsDeleted) VALUES ('" & SqlLiteral(drSection("SectionAutoID")) & "','" & SqlLiteral(drSection("SectionTitle")) & "','01 Jan 1800 00:00',0)"
                    DBPublish.Execute(sMySQL)
                End If
            Next

            lblStatus.Text = "Data are fetching..."
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            '-------------------------Sales-----------------------'
            sMySQL = LoadQuery.GetQuery(177)
            sMySQL = sMySQL.Replace("varFromDate", Format(LastPublishDateTime, "dd MMM yyyy HH:mm:ss"))
            sMySQL = sMySQL.Replace("varToDate", Format(CurrentPublishDateTime, "dd MMM yyyy HH:mm:ss"))
            dtbSale = DB.ExecuteQuery(sMySQL)
            If dtbSale.Rows.Count = 0 Then
                Dim frm As New MessageBox2("Nothing to Publish Data", "DordeRo MIS", MessageBox2.MessageIcons.Warning, , 5)
                frm.ShowDialog()
                Exit Sub
            End If

            '-------------------------Collection-----------------------'
            sMySQL = LoadQuery.GetQuery(178)
            sMySQL = sMySQL.Replace("varFromDate", Format(LastPublishDateTime, "dd MMM yyyy HH:mm:ss"))
            sMySQL = sMySQL.Replace("varToDate", Format(CurrentPublishDateTime, "dd MMM yyyy HH:mm:ss"))
            dtbCollection = DB.ExecuteQuery(sMySQL)

            sbPublishSales = New StringBuilder

            '-------------------------tblPublish-----------------------'
            sMySQL = "SELECT SectionAutoID,NewID() AS PublishAutoID FROM tblSection WHERE IsDeleted=0"
            dtbSection = DB.ExecuteQuery(sMySQL)

            For Each drSection As DataRow In dtbSection.Rows

                sMySQL = "INSERT INTO [tblPublish](PublishAutoID,PublishDateTime" _
                & ",OutletAutoID,MachineID,IsDeleted)" _
                & "VALUES(" _
                & "'" & drSection("PublishAutoID").ToString.Replace("'", "´") & "'" _
                & ",'" & Format(CurrentPublishDateTime, "dd-MMM-yyyy HH:mm:ss") & "'" _
                & ",'" & SqlLiteral(drSection("SectionAutoID")) & "'" _
                & ",'" & License.Info.LocalMACAddress & "'" _
                & ",0);"

                sbPublishSales.Append(sMySQL)

                '-------------------------tblOutlet-----------------------'
                sMySQL = "UPDATE tblOutlet SET LastPublishDate='" & Format(CurrentPublishDateTime, "dd-MMM-yyyy HH:mm:ss") & "'" _
                & " WHERE OutletAutoID='" & SqlLiteral(drSection("SectionAutoID")) _
                & "' AND IsDeleted=0;"

                sbPublishSales.Append(sMySQL)

            Next

            sMySQL = sbPublishSales.ToString
            DBPublish.Execute(sMySQL)
            lblStatus.Text = "Updating Sales Data..."

            '-------------------------tblSale-----------------------'

            sbPublishSales = New StringBuilder
            For Each drSection As DataRow In dtbSection.Rows

                For Each drSale As DataRow In dtbSale.Select("OutletAutoID='" & SqlLiteral(drSection("SectionAutoID")) & "'")

                    sMySQL = "INSERT INTO [tblSale20](SaleAutoID,PublishAutoID" _
                    & ",OutletAutoID,GroupAutoID" _
                    & ",InvoiceNumber,CheckInDateTime" _
                    & ",ItemCategoryID,ItemGroupID,ItemSubGroupID,ItemAutoID" _
                    & ",SubItemID,FullItemName,ItemName,InvoiceTypeID" _
                    & ",VATPercentage,ServiceTaxPercentage,ServiceChargesPercentage" _
                    & ",DiscountPercentage,InvoiceGroupID" _
                    & ",ItemQuantity,ItemAmount,ServiceChargeAmount" _
                    & ",ServiceTaxAmount,VATAmount,DiscountAmount" _
                    & ",ItemNetAmount,IsDeleted)" _
                    & " VALUES(" _
                    & "'" & Guid.NewGuid.ToString.Replace("'", "´") & "'" _
                    & ",'" & drSection("PublishAutoID").ToString.Replace("'", "´") & "'" _
                    & ",'" & SqlLiteral(drSale("OutletAutoID")) & "'" _
                    & ",'" & SqlLiteral(drSale("GroupAutoID")) & "'" _
                    & ",'" & SqlLiteral(drSale("InvoiceNumber")) & "'" _
                    & ",'" & Format(drSale("CheckInDateTime"), "dd-MMM-yyyy HH:mm:ss") & "'" _
                    & "," & drSale("ItemCategoryID") _
                    & "," & drSale("ItemGroupID") _
                    & "," & drSale("ItemSubGroupID") _
                    & ",'" & SqlLiteral(drSale("ItemAutoID")) & "'" _
                    & "," & drSale("SubItemID") _
                    & ",'" & drSale("FullItemName").ToString.Replace("'", "´") & "'" _
                    & ",'" & drSale("ItemName").ToString.Replace("'", "´") & "'" _
                    & "," & drSale("InvoiceTypeID") _
                    & "," & drSale("VATPercentage") _
                    & "," & drSale("ServiceTaxPercentage") _
                    & "," & drSale("ServiceChargesPercentage") _
                    & "," & drSale("DiscountPercentage") _
                    & "," & drSale("InvoiceGroupID") _
                    & "," & drSale("ItemQuantity") _
                    & "," & drSale("ItemAmount").ToString _
                    & "," & drSale("ServiceChargeAmount") _
                    & "," & drSale("ServiceTaxAmount") _
                    & "," & drSale("VATAmount") _
                    & "," & drSale("DiscountAmount") _
                    & "," & drSale("ItemNetAmount") _
                    & ",0);"

                    sbPublishSales.Append(sMySQL)
                Next

            Next
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            sMySQL = sbPublishSales.ToString
            DBPublish.Execute(sMySQL)
            lblStatus.Text = "Updating Collection Data..."
            '-------------------------tblCollection-----------------------'

            sbPublishSales = New StringBuilder

            For Each drSection As DataRow In dtbSection.Rows

                For Each drCollection As DataRow In dtbCollection.Select("OutletAutoID='" & SqlLiteral(drSection("SectionAutoID")) & "'")

                    sMySQL = "INSERT INTO [tblCollection20](CollectionAutoID,PublishAutoID" _
                    & ",OutletAutoID,GroupAutoID,AllianceAutoID,ReferenceAutoID" _
                    & ",PermitHolderName,MembershipNumber,GuestName,ContactTitle" _
                    & ",InvoiceNumber,InvoiceDate,PaymentDate,SettlementDateTime" _
                    & ",NetPaidAmount,PaidCashAmount,PaidCreditCard,PaidRoomService" _
                    & ",PaidMembershipCard,PaidCoupon,PaidCreditOnly,PaidComplementary" _
                    & ",PaidOtherAmount,SettlementTypeID" _
                    & ",GuestCount,Narration" _
                    & ",IsDeleted) VALUES(" _
                    & "'" & Guid.NewGuid.ToString.Replace("'", "´") & "'" _
                    & ",'" & drSection("PublishAutoID").ToString.Replace("'", "´") & "'" _
                    & ",'" & SqlLiteral(drCollection("OutletAutoID")) & "'" _
                    & ",'" & SqlLiteral(drCollection("GroupAutoID")) & "'" _
                    & ",'" & SqlLiteral(drCollection("AllianceAutoID")) & "'" _
                    & ",'" & SqlLiteral(drCollection("ReferenceAutoID")) & "'" _
                    & ",'" & drCollection("PermitHolderName").ToString.Replace("'", "´") & "'" _
                    & ",'" & SqlLiteral(drCollection("MembershipNumber")) & "'" _
                    & ",'" & drCollection("GuestName").ToString.Replace("'", "´") & "'" _
                    & ",'" & drCollection("ContactTitle").ToString.Replace("'", "´") & "'" _
                    & ",'" & SqlLiteral(drCollection("InvoiceNumber")) & "'" _
                    & ",'" & Format(drCollection("InvoiceDate"), "dd-MMM-yyyy HH:mm:ss") & "'" _
                    & ",'" & Format(drCollection("PaymentDate"), "dd-MMM-yyyy HH:mm:ss") & "'" _
                    & ",'" & Format(drCollection("SettlementDateTime"), "dd-MMM-yyyy HH:mm:ss") & "'" _
                    & "," & drCollection("NetPaidAmount") _
                    & "," & drCollection("PaidCashAmount") _
                    & "," & drCollection("PaidCreditCard") _
                    & "," & drCollection("PaidRoomService") _
                    & "," & drCollection("PaidMembershipCard") _
                    & "," & drCollection("PaidCoupon") _
                    & "," & drCollection("PaidCreditOnly") _
                    & "," & drCollection("PaidComplementary") _
                    & "," & drCollection("PaidOtherAmount") _
                    & "," & drCollection("SettlementTypeID") _
                    & "," & drCollection("GuestCount") _
                    & ",'" & drCollection("Narration").ToString.Replace("'", "´") & "'" _
                    & ",0);"

                    sbPublishSales.Append(sMySQL)
                Next
            Next

            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            sMySQL = sbPublishSales.ToString
            DBPublish.Execute(sMySQL)

            DBPublish.Close()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub PublishDataOutletWise(ByVal CurrentPublishDateTime As DateTime)
        Dim dtbSale As DataTable
        Dim dtbCollection As DataTable
        Dim sbPublishSales As StringBuilder
        Dim PublishAutoID As String
        Dim OutletAutoID As String

        Try
            If DBPublish.GetRowCount("tblOutlet", "OutletAutoID='" & SqlLiteral(objSetting.GlobalSetting.OutletID) & "'") = 0 Then
                sMySQL = "INSERT INTO [tblOutlet](OutletAutoID,OutletTitle,LastPublishDate,IsDeleted) VALUES ('" & SqlLiteral(objSetting.GlobalSetting.OutletID) & "','" & SqlLiteral(System.Windows.Forms.SystemInformation.ComputerName) & "','01 Jan 1800 00:00',0)"
                DBPublish.Execute(sMySQL)
            End If

            lblStatus.Text = "Data are fetching..."
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            '-------------------------Sales-----------------------'
            sMySQL = LoadQuery.GetQuery(175)
            sMySQL = sMySQL.Replace("varFromDate", Format(LastPublishDateTime, "dd MMM yyyy HH:mm:ss"))
            sMySQL = sMySQL.Replace("varToDate", Format(CurrentPublishDateTime, "dd MMM yyyy HH:mm:ss"))
            dtbSale = DB.ExecuteQuery(sMySQL)
            If dtbSale.Rows.Count = 0 Then
                Dim frm As New MessageBox2("Nothing to Publish Data", "DordeRo MIS", MessageBox2.MessageIcons.Warning, , 5)
                frm.ShowDialog()
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            '-------------------------Collection-----------------------'
            sMySQL = LoadQuery.GetQuery(176)
            sMySQL = sMySQL.Replace("varFromDate", Format(LastPublishDateTime, "dd MMM yyyy HH:mm:ss"))
            sMySQL = sMySQL.Replace("varToDate", Format(CurrentPublishDateTime, "dd MMM yyyy HH:mm:ss"))
            dtbCollection = DB.ExecuteQuery(sMySQL)

            sbPublishSales = New StringBuilder

            '-------------------------tblPublish-----------------------'
            PublishAutoID = Guid.NewGuid.ToString.Replace("'", "´")
            OutletAutoID = objSetting.GlobalSetting.OutletID

            sMySQL = "INSERT INTO [tblPublish](PublishAutoID,PublishDateTime" _
            & ",OutletAutoID,MachineID,IsDeleted)" _
            & "VALUES('" & PublishAutoID & "'" _
            & ",'" & CurrentPublishDateTime & "'" _
            & ",'" & SqlLiteral(OutletAutoID) & "'" _
            & ",'" & License.Info.LocalMACAddress & "',0);"

            DBPublish.Execute(sMySQL)

            '-------------------------tblOutlet-----------------------'
            sMySQL = "UPDATE tblOutlet SET LastPublishDate='" & Format(CurrentPublishDateTime, "dd-MMM-yyyy HH:mm:ss") & "'" _
            & " WHERE OutletAutoID='" & SqlLiteral(OutletAutoID) _
            & "' AND IsDeleted=0"
            DBPublish.Execute(sMySQL)

            lblStatus.Text = "Updating Sales Data..."

            '-------------------------tblSale-----------------------'

            For Each drSale As DataRow In dtbSale.Rows

                sMySQL = "INSERT INTO [tblSale20](SaleAutoID,PublishAutoID" _
                & ",OutletAutoID,GroupAutoID" _
                & ",InvoiceNumber,CheckInDateTime" _
                & ",ItemCategoryID,ItemGroupID,ItemSubGroupID,ItemAutoID" _
                & ",SubItemID,FullItemName,ItemName,InvoiceTypeID" _
                & ",VATPercentage,ServiceTaxPercentage,ServiceChargesPercentage" _
                & ",DiscountPercentage,InvoiceGroupID" _
                & ",ItemQuantity,ItemAmount,ServiceChargeAmount" _
                & ",ServiceTaxAmount,VATAmount,DiscountAmount" _
                & ",ItemNetAmount,IsDeleted)" _
                & " VALUES(" _
                & "'" & Guid.NewGuid.ToString.Replace("'", "´") & "'" _
                & ",'" & PublishAutoID & "'" _
                & ",'" & SqlLiteral(OutletAutoID) & "'" _
                & ",'" & SqlLiteral(drSale("GroupAutoID")) & "'" _
                & ",'" & SqlLiteral(drSale("InvoiceNumber")) & "'" _
                & ",'" & Format(drSale("CheckInDateTime"), "dd-MMM-yyyy HH:mm:ss") & "'" _
                & "," & drSale("ItemCategoryID") _
                & "," & drSale("ItemGroupID") _
                & "," & drSale("ItemSubGroupID") _
                & ",'" & SqlLiteral(drSale("ItemAutoID")) & "'" _
                & "," & drSale("SubItemID") _
                & ",'" & drSale("FullItemName").ToString.Replace("'", "´") & "'" _
                & ",'" & drSale("ItemName").ToString.Replace("'", "´") & "'" _
                & "," & drSale("InvoiceTypeID") _
                & "," & drSale("VATPercentage") _
                & "," & drSale("ServiceTaxPercentage") _
                & "," & drSale("ServiceChargesPercentage") _
                & "," & drSale("DiscountPercentage") _
                & "," & drSale("InvoiceGroupID") _
                & "," & drSale("ItemQuantity") _
                & "," & drSale("ItemAmount").ToString _
                & "," & drSale("ServiceChargeAmount") _
                & "," & drSale("ServiceTaxAmount") _
                & "," & drSale("VATAmount") _
                & "," & drSale("DiscountAmount") _
                & "," & drSale("ItemNetAmount") _
                & ",0);"

                sbPublishSales.Append(sMySQL)
            Next

            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            sMySQL = sbPublishSales.ToString
            DBPublish.Execute(sMySQL)
            lblStatus.Text = "Updating Collection Data..."
            '-------------------------tblCollection-----------------------'

            sbPublishSales = New StringBuilder

            For Each drCollection As DataRow In dtbCollection.Rows

                sMySQL = "INSERT INTO [tblCollection20](CollectionAutoID,PublishAutoID" _
                & ",OutletAutoID,GroupAutoID,AllianceAutoID,ReferenceAutoID" _
                & ",PermitHolderName,MembershipNumber,GuestName,ContactTitle" _
                & ",InvoiceNumber,InvoiceDate,PaymentDate,SettlementDateTime" _
                & ",NetPaidAmount,PaidCashAmount,PaidCreditCard,PaidRoomService" _
                & ",PaidMembershipCard,PaidCoupon,PaidCreditOnly,PaidComplementary" _
                & ",PaidOtherAmount,SettlementTypeID" _
                & ",GuestCount,Narration" _
                & ",IsDeleted) VALUES(" _
                & "'" & Guid.NewGuid.ToString.Replace("'", "´") & "'" _
                & ",'" & PublishAutoID & "'" _
                & ",'" & SqlLiteral(OutletAutoID) & "'" _
                & ",'" & SqlLiteral(drCollection("GroupAutoID")) & "'" _
                & ",'" & SqlLiteral(drCollection("AllianceAutoID")) & "'" _
                & ",'" & SqlLiteral(drCollection("ReferenceAutoID")) & "'" _
                & ",'" & drCollection("PermitHolderName").ToString.Replace("'", "´") & "'" _
                & ",'" & SqlLiteral(drCollection("MembershipNumber")) & "'" _
                & ",'" & drCollection("GuestName").ToString.Replace("'", "´") & "'" _
                & ",'" & drCollection("ContactTitle").ToString.Replace("'", "´") & "'" _
                & ",'" & SqlLiteral(drCollection("InvoiceNumber")) & "'" _
                & ",'" & Format(drCollection("InvoiceDate"), "dd-MMM-yyyy HH:mm:ss") & "'" _
                & ",'" & Format(drCollection("PaymentDate"), "dd-MMM-yyyy HH:mm:ss") & "'" _
                & ",'" & Format(drCollection("SettlementDateTime"), "dd-MMM-yyyy HH:mm:ss") & "'" _
                & "," & drCollection("NetPaidAmount") _
                & "," & drCollection("PaidCashAmount") _
                & "," & drCollection("PaidCreditCard") _
                & "," & drCollection("PaidRoomService") _
                & "," & drCollection("PaidMembershipCard") _
                & "," & drCollection("PaidCoupon") _
                & "," & drCollection("PaidCreditOnly") _
                & "," & drCollection("PaidComplementary") _
                & "," & drCollection("PaidOtherAmount") _
                & "," & drCollection("SettlementTypeID") _
                & "," & drCollection("GuestCount") _
                & ",'" & drCollection("Narration").ToString.Replace("'", "´") & "'" _
                & ",0);"

                sbPublishSales.Append(sMySQL)
            Next

            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            sMySQL = sbPublishSales.ToString
            DBPublish.Execute(sMySQL)

            DBPublish.Close()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Shared Function SqlLiteral(ByVal value As Object) As String
        If value Is Nothing Then Return String.Empty
        Return value.ToString.Replace("'", "''")
    End Function

#End Region

    Private Sub ConnecttoDatabase(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLastPublishCaption.Click
        Dim drResults As Common.DbDataReader
        Try
            lblStatus.Text = "Connecting to Database..."
            If Not ConnectOnePOSMISDatabase() Then
                lblPublish.Enabled = False
                lblLastPublishCaption.Text = "Disconnect"
                lblStatus.Text = Nothing
                Exit Sub
            End If
            lblStatus.Text = "Connected Successfully..."
            lblPublish.Enabled = True

            If objSetting.GlobalSetting.SectionWiseMIS Then
                sMySQL = "SELECT SectionAutoID FROM tblSection WHERE IsDeleted=0"
                drResults = DB.LoadDataReader(sMySQL)
                Dim SectionAutoID As String = Nothing

                Do While drResults.Read
                    SectionAutoID = SectionAutoID & ",'" & SqlLiteral(drResults("SectionAutoID")) & "'"
                Loop

                drResults.Close()

                If Not SectionAutoID = Nothing Then SectionAutoID = SectionAutoID.Remove(0, 1)
                sMySQL = "SELECT LastPublishDate FROM tblOutlet WHERE OutletAutoID IN(" & SectionAutoID & ") AND IsDeleted=0"
            Else
                sMySQL = "SELECT LastPublishDate FROM tblOutlet WHERE OutletAutoID='" & SqlLiteral(objSetting.GlobalSetting.OutletID) & "' AND IsDeleted=0"
            End If

            drResults = DBPublish.LoadDataReader(sMySQL)

            If drResults.Read Then
                If Not IsDBNull(drResults("LastPublishDate")) Then LastPublishDateTime = drResults("LastPublishDate")
            End If

            drResults.Close()

            If LastPublishDateTime = "01 Jan 1800 00:00" Then
                lblLastPublishCaption.Text = "Never"
            Else
                lblLastPublishCaption.Text = Format(LastPublishDateTime, "dd MMM yyyy HH:mm")
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Function ConnectOnePOSMISDatabase() As Boolean
        Try
            If MyConnectionString = Nothing Then ShowConnectionString(Nothing, Nothing)
            If MyConnectionString = Nothing Then Return False

            DBPublish = New DB30(MyConnectionString)
            DBPublish.Connect()
            If Not _DBConnection.State = ConnectionState.Open Then
                Return False
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return True
    End Function

    Private Sub ShowConnectionString(ByVal sender As Object, ByVal e As EventArgs) Handles lblSettings.Click
    End Sub

    Private Sub frmPublish_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bUpdating Then
        End If
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles lblExit.Click
        Me.Close()
    End Sub

End Class
