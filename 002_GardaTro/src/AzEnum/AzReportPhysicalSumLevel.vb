Namespace AzEnum
''' <summary>
''' 实物量汇总级别
''' </summary>
Public Enum AzReportPhysicalSumLevel As Byte
    Normal = 0
End Enum
End Namespace
