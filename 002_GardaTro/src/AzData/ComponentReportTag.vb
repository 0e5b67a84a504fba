' Holds values attached to a component quantity record: a read-only property object number, a bill
' number that can be set freely, and a bill color whose setter filters out negative values.
Namespace AzData
    ''' <summary>
    ''' 用于存储构件实物量记录信息
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class ComponentReportTag
        ''' <summary>
        ''' 存储归并表颜色值
        ''' </summary>
        ''' <remarks></remarks>
        Private _sumColor As Integer
        ''' <summary>
        ''' 存储清单颜色值
        ''' </summary>
        ''' <remarks></remarks>
        Private _billColor As Integer
        ''' <summary>
        ''' 存储属性对象编号
        ''' </summary>
        ''' <remarks></remarks>
        Private _propertyId As Integer
        ''' <summary>
        ''' 存储实物量项编号与实物量标记
        ''' </summary>
        ''' <remarks></remarks>
        Private _dicQuotaTag As New Dictionary(Of Integer, Integer)
        Private _BillId As Integer
        ''' <summary>
        ''' 存储属性对象编号
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property PropertyId() As Integer
            Get
                Return Me._propertyId
            End Get
        End Property

        ''' <summary>
        ''' The bill number accepts any integer, including zero and negatives, and setting it has no
        ''' validation or side effect.
        ''' </summary>
        Public Property BillId() As Integer
            Get
                Return Me._BillId
            End Get
            Set(ByVal value As Integer)
                Me._BillId = value
            End Set
        End Property

        ''' <summary>
        ''' 获取或设置当前数据对象对用的清单颜色值
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property BillColor As Integer
            Get
                Return Me._billColor
            End Get
            Set(ByVal value As Integer)
                ' A negative color is dropped without notice and the previous value stays, so
                ' setting -1 on a fresh tag leaves BillColor at 0. Zero and positive values are
                ' stored as given.
                If value < 0 Then
                    Return
                End If
                Me._billColor = value
            End Set
        End Property

    End Class


End Namespace
