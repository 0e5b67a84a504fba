Namespace AzEnum
''' <summary>
''' 验收规范代码
''' </summary>
Public Enum VentilationAcceptCode As Byte
    ''' <summary>
    ''' Explicit Byte values keep stored codes fixed if members are reordered.
    ''' </summary>
    GB50243_2002 = 0
    GB50243_2016 = 1
End Enum
End Namespace
