' Keeps a list of typed parameter rows and exposes them for counting, indexed reading, removal,
' sorting and data binding; subclasses add XML reading and writing and their own hash. Change
' tracking compares a hash kept in _originHash with the one the subclass computes now. Nothing
' here assigns _originHash, so a subclass must store the hash after loading for IsChanged to mean
' anything.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports GardaTro.AzEnum
Imports System.Xml
Imports GardaTro.AzInterface

Namespace AzData

    ''' <summary>
    ''' 表型计算参数抽象类
    ''' </summary>
    Public MustInherit Class AzCalculateParamTable(Of Type)
        Implements ICalculateParam(Of Type)

        ''' <summary>在建立此对象时的哈希值</summary>
        Protected _originHash As Integer
        ''' <summary>记录参数类型</summary>
        Protected _parameterType As String

        ''' <summary>参数项集合</summary>
        Private _rows As New List(Of Type)
        ''' <summary>
        ''' Returns the live list, not a copy, so edits made by subclasses are seen at once by
        ''' RowCount, Item and GetList.
        ''' </summary>
        Protected ReadOnly Property Rows As List(Of Type)
            Get
                Return _rows
            End Get
        End Property

        ''' <summary>
        ''' 参数的行数
        ''' </summary>
        Public ReadOnly Property RowCount As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>是否已经发生更改</summary>
        Public ReadOnly Property IsChanged As Boolean
            Get
                ' True whenever the subclass hash of the current content differs from _originHash;
                ' if a subclass never sets _originHash, the comparison is against 0.
                Return _originHash <> GetHashCodeByString()
            End Get
        End Property

        ''' <summary>通过索引访问类型化的数据行引用</summary>
        Public ReadOnly Property Item(index As Integer) As Type
            Get
                ' An index outside 0 to RowCount-1 makes List(Of T) throw
                ' ArgumentOutOfRangeException.
                Return _rows(index)
            End Get
        End Property

        ''' <summary>被加载到内存中时的代码的HASH码</summary>
        Public ReadOnly Property OriginHash As Integer
            Get
                Return _originHash
            End Get
        End Property

        ''' <summary>此对象的参数类型</summary>
        Public ReadOnly Property ParameterType As String
            Get
                Return _parameterType
            End Get
        End Property

        ''' <summary>
        ''' 移除指定索引处的行项
        ''' </summary>
        ''' <param name="index">指定行的索引</param>
        ''' <remarks>此动作不会改变这个对象的哈希值</remarks>
        Public Sub RemoveAt(index As Integer) Implements ICalculateParam(Of Type).RemoveAt
            _rows.RemoveAt(index)
        End Sub

        ''' <summary>
        ''' 移除指定的行
        ''' </summary>
        ''' <param name="row">指定类型的行项</param>
        ''' <remarks>此动作不会改变这个对象的哈希值</remarks>
        Public Function RemoveRow(row As Type) As Boolean Implements ICalculateParam(Of Type).RemoveRow
            Return _rows.Remove(row)
        End Function

        ''' <summary>
        ''' 通过“比较参照”对象的实现定义排序的顺序
        ''' </summary>
        Protected Sub Sort()
            ' Uses the default comparer, so the row type must implement IComparable or
            ' IComparable(Of T), or List.Sort throws InvalidOperationException.
            _rows.Sort()
        End Sub

#Region "保留/非实现"

        ''' <summary>
        ''' The IListSource members are private explicit implementations, reachable only through
        ''' that interface, as data-binding code does.
        ''' </summary>
        Private ReadOnly Property ContainsListCollection As Boolean Implements IListSource.ContainsListCollection
            Get
                Return True
            End Get
        End Property

        Private Function GetList() As IList Implements IListSource.GetList
            ' Hands the live row list to the binder, so bound controls add, edit and remove the
            ' same rows this object holds.
            Return Rows
        End Function

#End Region

        Public MustOverride Sub ReadXmlNode(nodeXml As XmlElement, ParamArray propertyName() As String) Implements ICalculateParam(Of Type).ReadXmlNode
        Public MustOverride Function WriteXmlNode(nodeXml As XmlElement, nodeName As String, ParamArray propertyName() As String) As Boolean Implements ICalculateParam(Of Type).WriteXmlNode
        ''' <summary>
        ''' Each subclass supplies the hash that IsChanged compares with _originHash; unchanged
        ''' content must give the same value it gave when _originHash was stored.
        ''' </summary>
        Protected MustOverride Function GetHashCodeByString() As Integer

    End Class

End Namespace
