Namespace AzEnum
''' <summary>
''' 构件类型
''' </summary>
''' <remarks>
''' A converted sum row saves its type's number as PropertyId, beside property hashes, which are
''' always above 0. The numbers are therefore negative and must never change.
''' </remarks>
Public Enum AzComponentType As Integer
    未定义 = -1
    配线 = -2
    配线配管 = -3
    桥架配线 = -4
    配管 = -5
    金属软管 = -6
    桥架 = -7
    线槽 = -8
    管道 = -9
    冷媒管 = -10
    风管 = -11
    支吊架 = -12
    桥架支吊架 = -13
    线槽支吊架 = -14
    配管支吊架 = -15
    管道支吊架 = -16
    风管支吊架 = -17
    管道保温 = -18
    管道刷漆 = -19
    风管保温 = -20
End Enum
End Namespace
