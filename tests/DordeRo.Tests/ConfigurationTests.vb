' Drives the configuration screens against the shared test database and checks what they write.
' Each form's private handlers are called through the Member and Invoke helpers, and the results
' are read back from the tables or from domain objects. Every test signs in as administrator
' first, because rights checks depend on the signed-in user. Rows a test adds are removed again
' and the buffer is refreshed, so later tests in the "Database" collection see only the seed
' section. The rights test restores the administrator sign-in in a Finally block.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>The configuration screens: sections and their tables, floor plans, users' rights, printers.</summary>
<Collection("Database")>
Public Class ConfigurationTests

    ''' <summary>
    ''' Counts only sections that are not soft-deleted, so a refused save shows up as an unchanged
    ''' count.
    ''' </summary>
    Private Function SectionCount() As Long
        Return DB.GetRowCount("tblSection", "IsDeleted=0")
    End Function

    ''' <summary>
    ''' AddNew runs before the boxes are filled, so each call starts from the form's new-record
    ''' state. UpdateData then runs the save, and any refusal text appears in lblStatus, where the
    ''' refusal test reads it.
    ''' </summary>
    Private Sub SaveSection(ByVal frm As ManageSection, ByVal Title As String, ByVal SalePoints As String)
        Invoke(frm, "AddNew", frm, EventArgs.Empty)
        CType(Member(frm, "txtSectionTitle"), TextBox).Text = Title
        CType(Member(frm, "txtSalePoints"), TextBox).Text = SalePoints
        Invoke(frm, "UpdateData", frm, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub ASavedSectionGetsOneSessionPerTable()
        TestDatabase.SignInAsAdministrator()
        Using frm As New ManageSection
            frm.Show()
            SaveSection(frm, "Garden", "1,2,3,4,5,6")
        End Using
        ' The new section's key is read back by its title, because the form does not expose it.
        Dim SectionAutoID As String = DB.Scalar("SELECT SectionAutoID FROM tblSection WHERE SectionTitle='Garden' AND IsDeleted=0").ToString
        Assert.Equal("1,2,3,4,5,6", New Section(SectionAutoID).SalePointTitles)
        ' The six comma-separated sale points give six session rows for the new section.
        Assert.Equal(6L, DB.GetRowCount("tblSession", "SectionAutoID='" & SectionAutoID & "'"))
        ' The sections are rebuilt, not added to: the seed section keeps its own six tables.
        Assert.Equal(6L, DB.GetRowCount("tblSession", "SectionAutoID='S-1'"))
        ' The other tests sell from the seed section alone.
        DB.Run("DELETE FROM tblSession WHERE SectionAutoID=@p0", SectionAutoID)
        DB.Run("DELETE FROM tblSection WHERE SectionAutoID=@p0", SectionAutoID)
        ' The buffer is refreshed so that cached section data no longer holds the deleted section.
        DefaultModule.objBuffer.Refresh()
    End Sub

    <Fact>
    Public Sub AnEmptyOrDuplicateSectionTitleIsRefused()
        TestDatabase.SignInAsAdministrator()
        Dim Before As Long = SectionCount()
        Using frm As New ManageSection
            frm.Show()
            SaveSection(frm, "", "1,2")
            Assert.Equal("Enter Section Title", CType(Member(frm, "lblStatus"), Label).Text)
            ' "Restaurant" must already exist among the sections for the "Already Exist" message
            ' to appear.
            SaveSection(frm, "Restaurant", "1,2")
            Assert.Contains("Already Exist", CType(Member(frm, "lblStatus"), Label).Text)
        End Using
        Assert.Equal(Before, SectionCount())
    End Sub

    <Fact>
    Public Sub AFloorPlanDrawnInTheDesignerIsReadBack()
        TestDatabase.SignInAsAdministrator()
        Using frm As New LayoutDesigner("S-1")
            frm.Show()
            ' Selecting the table tool and then clicking grid cell lblLayOut0203 places a table in
            ' that cell. The stored layout records cell, sale point title and tool, separated by
            ' '|' and ending in '#'.
            Invoke(frm, "ToolBoxSelect", Member(frm, "lblTable"), EventArgs.Empty)
            Invoke(frm, "LayOutClick", CType(Member(frm, "pnlLayout"), Panel).Controls("lblLayOut0203"), EventArgs.Empty)
            Invoke(frm, "UpdateTableLayout", frm, EventArgs.Empty)
            Dim Title As String = CType(Member(frm, "lblSalePointTitle"), Label).Text
            Assert.Equal("lblLayOut0203|" & Title & "|lblTable#", New FloorLayout("S-1").Layout)
        End Using
    End Sub

    <Fact>
    Public Sub AUserPassesOnlyTheRightsGivenAndCannotOpenTheConfiguration()
        TestDatabase.SignInAsAdministrator()
        UserManagement.SaveUser(Nothing, "waiter", "waiter1", {CInt(AppEnums.AccessRights.POS_TABLE_TRANSFER)})
        Try
            Assert.True(Login.SignIn("waiter", "waiter1"))
            Assert.True(ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.POS_TABLE_TRANSFER, False, True))
            Assert.False(ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.SECTION_UPDATE, False, True))
            ' No one signs the right off in a test run, so the start-up configuration screen is refused.
            Assert.Null(DefaultModule.StartUpForm())
        Finally
            ' Runs even when an assert fails, so later tests are never left signed in as the
            ' single-right user.
            TestDatabase.SignInAsAdministrator()
        End Try
    End Sub

    <Fact>
    Public Sub APrinterMappedForAPrintGroupIsTheOnePrintingFinds()
        TestDatabase.SignInAsAdministrator()
        ' Printer mappings are keyed by the local MAC address, so the same key is used to set the
        ' printer and to look it up.
        Dim MAC As String = License.Info.LocalMACAddress
        PrinterSetting.SetPrinter(MAC, clsPrinterSettings.PRINT_GROUP.KITCHEN_PRINTER, "PDF")
        Assert.Equal("PDF", MyPrint40.GetPrinter(MAC, clsPrinterSettings.PRINT_GROUP.KITCHEN_PRINTER).PrinterName)
        ' A print group with no mapping gives an empty printer name.
        Assert.Equal("", MyPrint40.GetPrinter(MAC, clsPrinterSettings.PRINT_GROUP.REPORT_PRINTER).PrinterName)
    End Sub

End Class
