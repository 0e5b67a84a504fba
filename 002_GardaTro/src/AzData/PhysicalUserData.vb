Namespace AzData
    ''' <summary>
    ''' 用于主构件的实物量工程量的用户改变的数据存储
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class PhysicalUserData
        ''' <summary>
        ''' 获取或设置构件套数
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Multiple As Byte
        ''' <summary>
        ''' 获取或设置构件预留值
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Reserve As Double
        ''' <summary>
        ''' 获取或设置构件配线系数值
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Factor As Double
        ''' <summary>
        ''' 获取或设置构件单位
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Unit As String
        ''' <summary>
        ''' 获取或设置构件本身备注
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Remark As String

        ''' <summary>
        ''' 仅仅由模块内部初始化
        ''' </summary>
        ''' <param name="multiple"></param>
        ''' <param name="reserve"></param>
        ''' <param name="factor"></param>
        ''' <param name="unit"></param>
        ''' <param name="remark"></param>
        ''' <remarks></remarks>
        Friend Sub New(ByVal multiple As Byte, ByVal reserve As Double, ByVal factor As Double, ByVal unit As String, ByVal remark As String)
            ' Values are stored as given, with no range checks. When the base GetUserData builds
            ' this object, Reserve and Factor are 0.0. The wiring override then overwrites both
            ' with its own values before returning.
            Me.Multiple = multiple
            Me.Reserve = reserve
            Me.Factor = factor
            Me.Unit = unit
            Me.Remark = remark
        End Sub
    End Class


End Namespace
