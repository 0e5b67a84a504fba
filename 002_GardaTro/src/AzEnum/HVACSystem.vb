Namespace AzEnum
''' <summary>
''' 空调水系统类型
''' </summary>
Public Enum HVACSystem As Byte
    空调冷冻水供水 = 31
    空调冷冻水回水 = 32
    空调冷却水供水 = 33
    空调冷却水回水 = 34
    空调热水供水 = 35
    空调热水回水 = 36
    冷媒 = 37
End Enum
End Namespace
