Namespace AzEnum
''' <summary>
''' 危险等级
''' </summary>
Public Enum SprayRiskLevel As Byte
    轻危险级 = 0 'Light hazard occupancies
    中危险级 = 1 'Ordinary hazard occupancies  
    严重危险级 = 2 'Extra hazard occupancies
End Enum
End Namespace
