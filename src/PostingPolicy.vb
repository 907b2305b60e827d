''' <summary>
''' The settlement flags that the billing engines post into tblSettlement30.
''' </summary>
Public Module PostingPolicy

    Public Enum SettlementStatusID
        UNSETTLED = 0
        SETTLED = 1
    End Enum

    Public Enum ModificationStatus
        UNMODIFIED = 0
        MODIFIED = 1
    End Enum

End Module
