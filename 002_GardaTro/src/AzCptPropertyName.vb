''' <summary>
''' Defines a set of public string constants, each a Chinese parameter name for a building
''' component, such as pipe type, nominal diameter, material, laying method, insulation and wiring.
''' Names that hold a size or area carry their unit in the text, like "(mm)" or "(㎜²)", so a lookup
''' has to use the exact string, unit included. Thickness1 and Thickness2 are different strings (厚度
''' and 壁厚), and WiringCount1/2 and WiringMode11/WiringModel2 are separate numbered variants. The
''' class has no members other than these constants.
''' </summary>
Public Class AzCptPropertyName

    ''' <summary>
    ''' 管道类型：建筑给排水专业或采暖通风专业定义的管道构件类型，不应包含“架”“托盘”等
    ''' </summary>
    Public Const ConduitType As String = "管道类型"
    Public Const ComponentName As String = "构件名称"
    Public Const ComponentGroup As String = "构件分组"
    ''' <summary>
    ''' 构件类型:对构件的标准名，如“管道”“风管”等，不包含“架”“托盘”等
    ''' </summary>
    Public Const ComponentType As String = "构件类型"
    Public Const CoreNum As String = "芯数"
    Public Const Diameter As String = "公称直径(mm)"
    Public Const FluidPipeDiameter As String = "液管管径(mm)"
    Public Const GasPipeDiameter As String = "气管管径(mm)"
    Public Const Height As String = "高度(mm)"
    Public Const InstallLocation As String = "安装位置"
    Public Const InstallType As String = "安装方式"
    Public Const InsulateThickness As String = "保温厚度(mm)"
    Public Const IsHanger As String = "是否吊架"
    Public Const IsInsulate As String = "是否保温"      '适用于：具有明确的保温设置且可以回调获取值的对象，区别于具有保温厚度的构件
    Public Const IsPaint As String = "是否刷漆"     '对于需要刷防腐漆的管道，不要求刷油漆部件(线盒、封堵等)需要标记。
    Public Const LayType As String = "敷设方式"
    ''' <summary>
    ''' 通常可判断是否封闭系统
    ''' </summary>
    Public Const LayCategory As String = "敷设类别"
    ''' <summary>
    ''' 由于风管已经使用了“长度”参数，故使用此参数表示长度范围，便于计算。
    ''' 例如可直接使用可见单图名"xx～xxｍ"作为参数值。
    ''' </summary>
    Public Const LengthRange As String = "长度范围"
    Public Const Material As String = "材质"
    Public Const OuterDiameter As String = "公称外径(mm)"
    Public Const PipeModel As String = "配管规格"
    Public Const SectionArea As String = "截面面积(㎜²)"
    Public Const SectionPerimeter As String = "截面周长(mm)"
    Public Const SpecialityType As String = "专业类型"
    Public Const SystemType As String = "系统类型"
    Public Const Thickness1 As String = "厚度(mm)"      '普通参数
    Public Const Thickness2 As String = "壁厚(mm)"      '管道构件可自带的参数
    Public Const Width As String = "宽度(mm)"
    Public Const WiringCount As String = "配线根数"
    Public Const WiringCount1 As String = "配线根数1"
    Public Const WiringCount2 As String = "配线根数2"
    Public Const WiringModel As String = "配线规格"
    Public Const WiringMode11 As String = "配线规格1"
    Public Const WiringModel2 As String = "配线规格2"
    Public Const WiringType As String = "配线类型"

End Class
