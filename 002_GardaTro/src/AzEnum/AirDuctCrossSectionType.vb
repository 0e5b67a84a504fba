Namespace AzEnum
''' <summary>
''' 风管截面类型，通用表示适用于任意截面
''' </summary>
Public Enum AirDuctCrossSectionType As Byte
    圆形 = 0
    矩形 = 1
    通用 = 2
End Enum
End Namespace
