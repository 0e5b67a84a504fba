Namespace AzEnum
''' <summary>
''' 数据更改状态
''' </summary>
''' <remarks>Unchanged must stay 0: a new record starts in the field's default state.</remarks>
Public Enum DataState As Byte
    Unchanged = 0
    Added = 1
    Modified = 2
    Deleted = 3
End Enum
End Namespace
