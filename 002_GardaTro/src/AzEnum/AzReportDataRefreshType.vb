Namespace AzEnum
''' <summary>
''' 报表数据刷新范围
''' </summary>
Public Enum AzReportDataRefreshType As Byte
    ''' <summary>
    ''' Being 0, AllData is what an unset field of this type holds.
    ''' </summary>
    AllData = 0
    PhysicalData = 1
    SumData = 2
    BillQuotaData = 3
End Enum
End Namespace
