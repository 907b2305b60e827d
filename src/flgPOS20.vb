''' <summary>
''' Ids of the stored queries (ST_Queries) behind the club-group (sub-group) and tax collection
''' reports of Analysis20; their texts are in Database/04-analysis.sql.
''' </summary>
Public Class flgPOS20
    Public Const REP_analReportSubGroupDailyWiseCollection As Integer = 301
    Public Const REP_analReportSubGroupVATDailyWiseCollection As Integer = 302
    Public Const REP_analReportDayWiseSubGroupCollection As Integer = 303
    Public Const REP_analReportDayWiseSubGroupVATCollection As Integer = 304
    Public Const REP_analReportSectionWiseSubGroupCollection As Integer = 305
    Public Const REP_analReportSectionWiseSubGroupVATCollection As Integer = 306
    Public Const REP_analReportDayWiseSectionSubGroupCollection As Integer = 307
    Public Const REP_analReportDayWiseSectionSubGroupVATCollection As Integer = 308
    Public Const REP_analReportTaxCollection As Integer = 309
    Public Const REP_analReportSectionMergeTaxCollection As Integer = 310
End Class
