' Tests that publishing a day's bills to the MIS database writes its sales and collections and
' moves the outlet's last publish date, and that an unsettled bill or a user without the publish
' right stops it. Each test starts with PrepareDay, which returns a day with no bills and sets the
' outlet's last publish date to that day's start. AddBill then adds that day's bills, Publish
' drives frmPublish up to 23:59:59, and LastPublishDate reads back the outlet's date. In each
' refused case that date must still equal the day's start.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>Publishing a day's bills to the MIS database (frmPublish), and when it is refused.</summary>
<Collection("Database")>
Public Class PublishTests

    ''' <summary>
    ''' Signs in, writes the MIS connection file, and makes a day three days back a day of its own:
    ''' no bills, and the outlet published up to its start.
    ''' </summary>
    Private Function PrepareDay() As Date
        TestDatabase.SignInAsAdministrator()
        ' Where frmPublish looks: the program's folder joined with Environment\, as it writes it.
        IO.Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & "Environment")
        ' The MIS connection string is encrypted with LiveLine20Functions.Encrypt before it is
        ' written to the settings file.
        IO.File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory & "Environment\OnePOSMISConnectionString.SETTINGS", LiveLine20Functions.Encrypt(DefaultModule.ConnectionString("DordeRoMIS"), "YOUR_SETTINGS_KEY"))
        ' Three days back at midnight; for example, run on 10 Jan, the day is 7 Jan 00:00 and the
        ' window runs to 8 Jan 00:00 inclusive.
        Dim Day As Date = DB.GetDateTime.Date.AddDays(-3)
        ' Order lines go first because they are found through the settlement rows; with the
        ' settlements deleted first, the subquery would match nothing and the old lines would
        ' stay.
        DB.Run("DELETE FROM tblInvoice30 WHERE GroupAutoID IN (SELECT GroupAutoID FROM tblSettlement30 WHERE InvoiceDate BETWEEN @p0 AND @p1)", Day, Day.AddDays(1))
        DB.Run("DELETE FROM tblSettlement30 WHERE InvoiceDate BETWEEN @p0 AND @p1", Day, Day.AddDays(1))
        DB.Run("DELETE FROM DordeRoMIS.tblOutlet WHERE OutletAutoID=@p0", DefaultModule.objSetting.GlobalSetting.OutletID)
        ' A fresh outlet row whose LastPublishDate is the day's start, which the refusal tests
        ' compare against.
        DB.Run("INSERT INTO DordeRoMIS.tblOutlet (OutletAutoID,OutletTitle,LastPublishDate) VALUES (@p0,'Test outlet',@p1)", DefaultModule.objSetting.GlobalSetting.OutletID, Day)
        Return Day
    End Function

    ''' <summary>A bill of the day: one order line per amount, and its settlement row paid in cash.</summary>
    Private Sub AddBill(ByVal BillTime As Date, ByVal IsSettled As Integer, ByVal ParamArray Amounts() As Double)
        ' One group ID ties all the order lines to the settlement row, and it doubles as the
        ' SettlementAutoID.
        Dim GroupAutoID As String = Guid.NewGuid.ToString
        For Each Amount As Double In Amounts
            DB.Run("INSERT INTO tblInvoice30 (InvoiceAutoID,GroupAutoID,CheckInDateTime,InvoiceStatusID,ItemAutoID,FullItemName,ItemQuantity,ItemAmount,ItemNetAmount,UserAutoID) VALUES (@p0,@p1,@p2,1,'TEST','Test item',1,@p3,@p3,'ADMIN')", Guid.NewGuid.ToString, GroupAutoID, BillTime, Amount)
        Next
        ' The net paid amount and the cash amount are both the sum of the lines; for example,
        ' 120.5 and 80 give 200.5.
        DB.Run("INSERT INTO tblSettlement30 (SettlementAutoID,GroupAutoID,InvoiceNumber,InvoiceDate,PaymentDate,SettlementDateTime,NetPaidAmount,PaidCashAmount,IsSettled,UserAutoID) VALUES (@p0,@p0,'T1',@p1,@p1,@p1,@p2,@p2,@p3,'ADMIN')", GroupAutoID, BillTime, Amounts.Sum, IsSettled)
    End Sub

    ''' <summary>Opens frmPublish, connects, and publishes the day up to 23:59:59 signed off by the given user.</summary>
    Private Sub Publish(ByVal Day As Date, ByVal UserTitle As String, ByVal Password As String)
        ' Holds the sign-off credentials; Finally clears them so a later test does not inherit
        ' them.
        Authentication.HeadlessSignIn = {UserTitle, Password}
        Try
            Using frm As New frmPublish
                frm.Show()
                CType(Member(frm, "lblToDate"), Label).Text = Format(Day, "dd MMM yyyy")
                ' The cut-off is the last second of the day; for example, 7 Jan 00:00 gives 7 Jan
                ' 23:59:59.
                CType(Member(frm, "dtpTime"), DateTimePicker).Value = Day.AddDays(1).AddSeconds(-1)
                ' The handlers are called by name in this order, connecting first and then
                ' publishing.
                Invoke(frm, "ConnecttoDatabase", frm, EventArgs.Empty)
                Invoke(frm, "PublishData", frm, EventArgs.Empty)
            End Using
        Finally
            Authentication.HeadlessSignIn = Nothing
        End Try
    End Sub

    Private Function LastPublishDate() As Date
        Return CDate(DB.Scalar("SELECT LastPublishDate FROM DordeRoMIS.tblOutlet WHERE OutletAutoID=@p0", DefaultModule.objSetting.GlobalSetting.OutletID))
    End Function

    <Fact>
    Public Sub PublishingWritesTheDaysSalesAndCollectionsAndMovesTheLastPublishDate()
        Dim Day As Date = PrepareDay()
        ' The two bills give three order lines and two settlement rows, with 120.5 + 80 + 99.25 =
        ' 299.75.
        AddBill(Day.AddHours(13), 1, 120.5, 80)
        AddBill(Day.AddHours(20), 1, 99.25)
        Publish(Day, "admin", "admin123")
        Dim CutOff As Date = Day.AddDays(1).AddSeconds(-1)
        Assert.Equal(CutOff, LastPublishDate())
        ' The publish row is found by the outlet and the cut-off time, and its ID is used to count
        ' the rows written under it.
        Dim PublishAutoID As String = DB.Scalar("SELECT PublishAutoID FROM DordeRoMIS.tblPublish WHERE OutletAutoID=@p0 AND PublishDateTime=@p1", DefaultModule.objSetting.GlobalSetting.OutletID, CutOff).ToString
        Assert.Equal(3L, CLng(DB.Scalar("SELECT COUNT(*) FROM DordeRoMIS.tblSale20 WHERE PublishAutoID=@p0", PublishAutoID)))
        Assert.Equal(299.75, CDbl(DB.Scalar("SELECT SUM(ItemNetAmount) FROM DordeRoMIS.tblSale20 WHERE PublishAutoID=@p0", PublishAutoID)), 2)
        Assert.Equal(2L, CLng(DB.Scalar("SELECT COUNT(*) FROM DordeRoMIS.tblCollection20 WHERE PublishAutoID=@p0", PublishAutoID)))
        Assert.Equal(299.75, CDbl(DB.Scalar("SELECT SUM(PaidCashAmount) FROM DordeRoMIS.tblCollection20 WHERE PublishAutoID=@p0", PublishAutoID)), 2)
    End Sub

    <Fact>
    Public Sub PublishingIsRefusedWhileABillIsUnsettled()
        Dim Day As Date = PrepareDay()
        AddBill(Day.AddHours(13), 1, 50)
        ' IsSettled 0 leaves this bill open, so publishing must not move the date.
        AddBill(Day.AddHours(14), 0, 70)
        Publish(Day, "admin", "admin123")
        Assert.Equal(Day, LastPublishDate())
    End Sub

    <Fact>
    Public Sub PublishingIsRefusedWithoutThePublishRight()
        Dim Day As Date = PrepareDay()
        AddBill(Day.AddHours(13), 1, 50)
        ' The clerk's old rights are cleared first so that a repeated run does not add them twice.
        DB.Run("DELETE FROM ST_UP_UserRights WHERE UserInfoAutoID='CLERK'")
        ' REPLACE overwrites the clerk row on a repeated run, and the password is stored as its
        ' SHA-256 hash.
        DB.Run("REPLACE INTO ST_UP_UserInfo20 (UserInfoAutoID,UserTitle,UserPassword) VALUES ('CLERK','clerk',SHA2('clerk1',256))")
        ' The clerk gets every right the administrator has except PUBLISH_MIS_DATA.
        DB.Run("INSERT INTO ST_UP_UserRights (UserInfoAutoID,AccessRightID) SELECT 'CLERK',AccessRightID FROM ST_UP_UserRights WHERE UserInfoAutoID='ADMIN' AND AccessRightID<>@p0", CInt(AppEnums.AccessRights.PUBLISH_MIS_DATA))
        Publish(Day, "clerk", "clerk1")
        Assert.Equal(Day, LastPublishDate())
    End Sub

End Class
