Namespace AzEnum
''' <summary>
''' 风管系统压力等级
''' </summary>
Public Enum AirDuctPressureLevel As Byte
    微压 = 0
    低压 = 1
    中压 = 2
    高压 = 3
End Enum
End Namespace
