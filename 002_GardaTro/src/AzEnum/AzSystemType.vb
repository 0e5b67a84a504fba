Namespace AzEnum
''' <summary>
''' 系统类型：WaterSystem与HVACSystem的全部名称及数值，另加未定义
''' </summary>
Public Enum AzSystemType As SByte
    未定义 = -1
    采暖蒸汽 = 14
    采暖回水 = 15
    采暖供水 = 16
    采暖热水回水 = 17
    采暖热水供水 = 18
    热力一次回水管 = 19
    热力一次供水管 = 20
    燃气管 = 21
    消防 = 22
    喷淋 = 23
    给水 = 24
    废水 = 25
    污水 = 26
    循环 = 27
    雨水 = 28
    泵房 = 29
    冷凝水 = 30
    空调冷冻水供水 = 31
    空调冷冻水回水 = 32
    空调冷却水供水 = 33
    空调冷却水回水 = 34
    空调热水供水 = 35
    空调热水回水 = 36
    冷媒 = 37
End Enum
End Namespace
