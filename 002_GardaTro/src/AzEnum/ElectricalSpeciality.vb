Namespace AzEnum
''' <summary>
''' 电气专业
''' </summary>
Public Enum ElectricalSpeciality As Byte
    强电 = 1
    弱电 = 2
End Enum
End Namespace
