Namespace AzEnum
''' <summary>
''' 敷设方式
''' </summary>
Public Enum WiringType As Byte
    电线
    电缆
End Enum
End Namespace
