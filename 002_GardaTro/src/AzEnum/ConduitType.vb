Namespace AzEnum
''' <summary>
''' 管道类型，通用表示不区分立管横管
''' </summary>
Public Enum ConduitType As Byte
    通用 = 0
    立管 = 1
    横管 = 2
End Enum
End Namespace
