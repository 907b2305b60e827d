' Checks that the group-wise invoice numbering restarts its count for each reset policy. The test
' writes four billed invoices into group 91: two today, one yesterday and one two years back. It
' then asks for the next number under each policy. NextNumber rewrites the group's settings and
' refreshes the buffer before each call, so the policy under test is the one read. Each expected
' number is one more than the billed invoices inside that policy's window, with prefix T and three
' digits.
Imports LiveLineD20.DLLObjects

''' <summary>The next invoice number of a group series under each reset policy.</summary>
<Collection("Database")>
Public Class InvoiceNumberTests

    Private Sub AddBilledInvoice(ByVal InvoiceGroupID As Integer, ByVal InvoiceDate As Date)
        ' @p0 fills both the settlement and group ids with one new GUID. Every invoice carries the
        ' number 'X', so the expected results rest on the invoice dates, not on the numbers
        ' already stored.
        DB.Run("INSERT INTO tblSettlement30 (SettlementAutoID,GroupAutoID,InvoiceNumber,InvoiceDate,InvoiceGroupID) VALUES (@p0,@p0,'X',@p1,@p2)", Guid.NewGuid.ToString, InvoiceDate, InvoiceGroupID)
    End Sub

    Private Function NextNumber(ByVal ResetPolicy As AppEnums.INVOICE_RESET_POLICY, ByVal StartDate As Date, ByVal MyDate As Date) As String
        ' The prefix, start number, format and start date are set on each call. The refresh on the
        ' next line makes the cached settings match the row.
        DB.Run("UPDATE ST_InvoiceGroup SET InvoicePrefix='T',InvoiceStartNumber=1,InvoiceNumberFormat=3,InvoiceStartDate=@p1,InvoiceResetTypeID=@p0 WHERE InvoiceGroupID=91", CInt(ResetPolicy), StartDate)
        DefaultModule.objBuffer.Refresh()
        Return New InvoiceNumbePolicy(AppEnums.InvoiceStrategies.GROUPWISE).GetInvoiceNumber(91, Nothing, MyDate)
    End Function

    <Fact>
    Public Sub EachResetPolicyCountsItsOwnWindow()
        TestDatabase.SignInAsAdministrator()
        DB.Run("DELETE FROM ST_InvoiceGroup WHERE InvoiceGroupID=91")
        DB.Run("INSERT INTO ST_InvoiceGroup (InvoiceGroupID,InvoiceGroupTitle) VALUES (91,'Test series')")
        ' Noon keeps Today.AddHours(-1) on the same calendar day, so the daily window holds
        ' exactly two invoices.
        Dim Today As Date = DB.GetDateTime.Date.AddHours(12)
        AddBilledInvoice(91, Today)
        AddBilledInvoice(91, Today.AddHours(-1))
        AddBilledInvoice(91, Today.AddDays(-1))
        AddBilledInvoice(91, Today.AddYears(-2))
        ' All four invoices count under NEVER, so the next number is 4 + 1 = 5, giving T005.
        Assert.Equal("T005", NextNumber(AppEnums.INVOICE_RESET_POLICY.NEVER, Today, Today))
        Assert.Equal("T003", NextNumber(AppEnums.INVOICE_RESET_POLICY.DAILY, Today, Today))
        ' From yesterday on there are three invoices (two today, one yesterday), so the next is
        ' T004.
        Assert.Equal("T004", NextNumber(AppEnums.INVOICE_RESET_POLICY.AS_ON_PERTICULAR_DATE, Today.AddDays(-1), Today))
        ' On the 1st of a month, yesterday falls in the previous month, which leaves two invoices
        ' in this month instead of three.
        Dim InMonth As Integer = If(Today.Day > 1, 3, 2)
        Assert.Equal("T00" & (InMonth + 1), NextNumber(AppEnums.INVOICE_RESET_POLICY.MONTHLY, Today, Today))
        ' The year runs from 1 April.
        If Today.Month >= 4 And Today.AddDays(-1).Month >= 4 Then Assert.Equal("T004", NextNumber(AppEnums.INVOICE_RESET_POLICY.YEARLY, Today, Today))
    End Sub

End Class
