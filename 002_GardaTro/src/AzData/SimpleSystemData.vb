Namespace AzData
    ''' <summary>
    ''' 用于主管线图中系统全定义的系统的面板中 系统数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SimpleSystemData
        ''' <summary>
        ''' 设置或获取系统名称
        ''' </summary>
        ''' <remarks></remarks>
        Private _name As String
        ''' <summary>
        ''' 获取系统排序编号
        ''' </summary>
        ''' <remarks></remarks>
        Private _orderId As UInt16
        ''' <summary>
        ''' 获取系统编号
        ''' </summary>
        ''' <remarks></remarks>
        Private _id As Integer
        ''' <summary>
        ''' 获取系统父级编号
        ''' </summary>
        ''' <remarks></remarks>
        Private _parentId As Integer
        ''' <summary>
        ''' 获取系统父级编号
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ParentId() As Integer
            Get
                Return Me._parentId
            End Get
        End Property

        ''' <summary>
        ''' 获取系统编号
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Id() As Integer
            Get
                Return Me._id
            End Get
        End Property

        ''' <summary>
        ''' 设置或获取系统名称
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Name() As String
            Get
                ' An empty name is shown with its id, for example id 7 gives "未定义(7)".
                If String.IsNullOrEmpty(Me._name) Then
                    Return "未定义(" & Me._id & ")"
                End If
                Return Me._name
            End Get
            Set(ByVal value As String)
                ' Trim throws on Nothing. A blank value is ignored, so the setter can never clear
                ' a name.
                value = value.Trim()
                If String.IsNullOrEmpty(value) Then Return

                If value = Me._name Then
                    Return
                Else
                    Me._name = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' 获取系统排序编号
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property OrderId() As UInt16
            Get
                Return Me._orderId
            End Get
        End Property

        ''' <summary>
        ''' 内部创建
        ''' </summary>
        ''' <param name="id"></param>
        ''' <param name="parentId"></param>
        ''' <param name="name"></param>
        ''' <param name="orderId"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal id As Integer, ByVal parentId As Integer, ByVal name As String, ByVal orderId As UInt16)
            ' The name is stored untrimmed and may be empty here, unlike through the setter.
            Me._id = id
            Me._parentId = parentId
            Me._name = name
            Me._orderId = orderId
        End Sub
    End Class
End Namespace
