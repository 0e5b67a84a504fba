Namespace AzEnum
''' <summary>
''' 水专业特有属性
''' </summary>
Public Enum WaterSpeciality As Byte
    采暖 = 3
    燃气 = 4
    消防 = 5
    给排水 = 6
End Enum

End Namespace
