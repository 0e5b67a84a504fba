Namespace AzEnum
''' <summary>
''' 是或否
''' </summary>
Public Enum YesNoEnum As Byte
    是 = 1
    否
End Enum
End Namespace
