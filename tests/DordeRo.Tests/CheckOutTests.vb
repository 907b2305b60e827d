Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>Check-out: the signed-in user's open and unsettled bills, the summary print, and the confirmed result.</summary>
<Collection("Database")>
Public Class CheckOutTests

    <Fact>
    Public Sub CheckOutCountsMyOpenAndUnsettledBillsPrintsMySummaryAndConfirms()
        TestDatabase.SignInAsAdministrator()
        DB.Run("DELETE FROM tblInvoice30 WHERE InvoiceStatusID IN (0,2)")
        DB.Run("DELETE FROM tblSettlement30 WHERE IsSettled=0")
        ' Two open bills (one of two lines, one being edited) and one unsettled bill.
        For Each Row As String() In {New String() {"CO1", "COG1", "0"}, New String() {"CO2", "COG1", "0"}, New String() {"CO3", "COG2", "2"}}
            DB.Run("INSERT INTO tblInvoice30 (InvoiceAutoID,GroupAutoID,InvoiceStatusID,UserAutoID) VALUES (@p0,@p1,@p2,'ADMIN')", Row(0), Row(1), CInt(Row(2)))
        Next
        DB.Run("INSERT INTO tblSettlement30 (SettlementAutoID,GroupAutoID,InvoiceDate,NetPaidAmount,IsSettled,UserAutoID) VALUES ('COS','COG3',NOW(),70.5,0,'ADMIN')")
        Dim Printed As Integer = If(IO.Directory.Exists(Print40.OutputFolder), IO.Directory.GetFiles(Print40.OutputFolder).Length, 0)
        Using frm As New CheckOut
            frm.Show()
            Assert.Equal("2", CType(Member(frm, "lblOpenInvoiceCount"), Label).Text)
            Assert.Equal("1", CType(Member(frm, "lblUnSettleInvoiceCount"), Label).Text)
            Assert.Equal(LiveLine20Functions.FormatText(70.5, LiveLine20Functions.FormatType.Amount, 2), CType(Member(frm, "lblUnsettleInvoiceAmount"), Label).Text)
            ' The first Select prints the summary and stays; the second confirms the check-out.
            CType(Member(frm, "chkPrintMySummaryReport"), CheckBox).Checked = True
            Invoke(frm, "MyCollectionReport", frm, EventArgs.Empty)
            Assert.Equal(Printed + 1, IO.Directory.GetFiles(Print40.OutputFolder).Length)
            Assert.NotEqual(MyReturnType.Finance, frm.GetResult)
            Invoke(frm, "MyCollectionReport", frm, EventArgs.Empty)
            Assert.Equal(MyReturnType.Finance, frm.GetResult)
        End Using
    End Sub

End Class
