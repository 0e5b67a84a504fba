Namespace AzEnum
''' <summary>
''' 专业类型：ElectricalSpeciality与WaterSpeciality的全部名称及数值
''' </summary>
Public Enum AzSpecialityType As Byte
    未定义 = 0
    强电 = 1
    弱电 = 2
    采暖 = 3
    燃气 = 4
    消防 = 5
    给排水 = 6
    通风 = 7
    空调 = 8
End Enum
End Namespace
