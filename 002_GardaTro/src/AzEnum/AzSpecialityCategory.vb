Namespace AzEnum
''' <summary>
''' 专业工程类别
''' </summary>
Public Enum AzSpecialityCategory As Byte
    未定义 = 0
    电气工程 = 1
    水暖工程 = 2
    通风空调 = 3
End Enum
End Namespace
