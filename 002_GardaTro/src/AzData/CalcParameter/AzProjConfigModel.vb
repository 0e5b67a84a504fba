' Base for calculation parameter sets whose entries live in a list supplied by the subclass
' through DataItems. The editing methods change that list directly, and Add also resorts it
' through the subclass's Sort. IListSource hands the same live list to data binding. XML has two
' paths. IXmlSerializable streams each entry with an XmlSerializer built for DataType, while
' subclasses implement ReadXmlNode/WriteXmlNode on XmlElement nodes and InitByXmlNode for the
' setting tool's files.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace AzData.CalcParameter
''' <summary>
''' 基于自定义数据格式设置的算法参数集
''' </summary>
<XmlRoot("Parameter")> _
Public MustInherit Class AzProjConfigModel
    Implements IListSource
    Implements System.Xml.Serialization.IXmlSerializable
#Region "数据定义"
    Private _CodeName As String
    <Browsable(False)> _
    Protected MustOverride ReadOnly Property DataType As Type
    ''' <summary>
    ''' 参数集描述名称
    ''' </summary>
    <XmlIgnore()> _
    <Browsable(False)> _
    Public MustOverride ReadOnly Property DataName As String

    <Browsable(False)> _
    <XmlAttribute("FormatType")> _
    Public MustOverride ReadOnly Property FormatType As String
    Protected MustOverride ReadOnly Property DataItems As IList

#End Region
    ''' <summary>
    ''' 通过计算参数设置工具中生成的xml文件节点读取设置数据
    ''' </summary>
    ''' <param name="nodeXml">计算参数设置工具中生成的xml可序列化文件Parameter节点中的子节点。</param>
    Public MustOverride Function InitByXmlNode(nodeXml As System.Xml.XmlElement) As Boolean

    Friend MustOverride Sub ReadXmlNode(nodeXml As System.Xml.XmlElement)
    ''' <summary>
    '''将当前对象值写入到XML节点对象
    ''' </summary>
    ''' <param name="nodeParent">根节点</param>
    Friend MustOverride Sub WriteXmlNode(nodeParent As System.Xml.XmlElement)
    ''' <summary>
    ''' 重新排序
    ''' </summary>
    Public MustOverride Sub Sort()
    ''' <summary>
    ''' 获取或设置此参数集所适用的规范名称
    ''' </summary>
    <XmlAttribute("CodeName")> _
    <Description("当前计算参数所依据的规范名称，如果不存在则为Nothing")> _
    <DisplayName("规范名称")> _
    Public Property CodeName() As String
        Get
            Return _CodeName
        End Get
        Set(ByVal value As String)
            _CodeName = value
        End Set
    End Property

#Region "IListSource接口实现"
    ''' <summary>
    ''' Copies the current item references into a new array; a Nothing or empty DataItems gives a
    ''' zero-length array rather than Nothing.
    ''' </summary>
    Public ReadOnly Property Items As Object()
        Get
            Dim arry(-1) As Object
            If DataItems Is Nothing OrElse DataItems.Count = 0 Then
                Return arry
            End If
            ReDim arry(DataItems.Count - 1)
            For i As Integer = 0 To DataItems.Count - 1
                arry(i) = DataItems.Item(i)
            Next
            Return arry
        End Get
    End Property
    ''' <summary>
    ''' 添加对象实例,如果在派生类中对DataItems实现了排序功能则返回的是
    ''' 插入后根据排序算法排序的排序位置
    ''' </summary>
    Public Function Add(value As Object) As Integer
        ' The index is looked up after Sort, so it is the position after reordering; adding width
        ' 100 to a BridgeHangerModelB holding widths 50 and 150 returns 1.
        DataItems.Add(value)
        Sort()
        Return DataItems.IndexOf(value)
    End Function
    ''' <summary>
    ''' 移除对象实例
    ''' </summary>
    Public Sub Remove(value As Object)
        DataItems.Remove(value)
    End Sub
    Public Sub RemoveAt(index As Integer)
        DataItems.RemoveAt(index)
    End Sub
    Public Sub Clear()
        DataItems.Clear()
    End Sub

#Region "IListSource接口实现"
    ''' <summary>
    ''' 获取一个值，该值表示是否返回一个包含任何列表的集合
    ''' </summary>
    Private ReadOnly Property ContainsListCollection As Boolean Implements System.ComponentModel.IListSource.ContainsListCollection
        Get
            ' False tells binding that GetList returns the items themselves, not a list of lists.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' 返回一个连接到数据实体的列表，如果这个数据实体不是一个列表，那么返回 null
    ''' </summary>
    Private Function GetList() As System.Collections.IList Implements System.ComponentModel.IListSource.GetList
        ' Returns the live list, so edits made through a bound control change this model directly.
        Return Me.DataItems
    End Function

#End Region
#End Region

#Region "IXmlSerializable接口实现"

    ''' <summary>
    ''' 这个方法是保留的，不应使用;反之，应向您的类指示 XMLSchema，方法是将 XmlSchemaProviderAttribute 应用于该类
    ''' </summary>
    Private Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
        Return Nothing
    End Function

    ''' <summary>
    '''  此方法是可序列化的对象用其自定义序列化生成其对象从中重新创建数据流格式
    ''' </summary>
    Private Sub ReadXml(reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
        ' Attributes are only readable while the reader sits on the start element, so CodeName and
        ' IsEmptyElement are taken before Read moves past it.
        Me.CodeName = reader.GetAttribute("CodeName")
        Dim isEmpty As Boolean = reader.IsEmptyElement
        ' For an empty element such as <Parameter/>, Read has already consumed it, so there is no
        ' end tag to read.
        If Not reader.Read OrElse isEmpty Then
            Return
        End If
        ' Each child is deserialized as DataType, so its element name must match that type's
        ' XmlRoot name, for example Hanger for BridgeHangerDataA. Entries are appended to whatever
        ' DataItems already holds.
        Dim xs As New Xml.Serialization.XmlSerializer(Me.DataType)
        Do While reader.NodeType <> Xml.XmlNodeType.EndElement
            Dim value As Object = xs.Deserialize(reader)
            Me.DataItems.Add(value)
        Loop
        ' Consumes the closing Parameter tag so the caller's reader continues after this element.
        reader.ReadEndElement()
    End Sub
    ''' <summary>
    ''' 此方法是可序列化的对象转换为其表示形式的数据stream 
    ''' </summary>
    Private Sub WriteXml(writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
        ' DataName is written out, but ReadXml does not read it back.
        writer.WriteAttributeString("DataName", DataName)
        writer.WriteAttributeString("FormatType", FormatType)
        If Not String.IsNullOrEmpty(Me.CodeName) Then
            writer.WriteAttributeString("CodeName", Me.CodeName)
        End If
        If DataItems Is Nothing OrElse DataItems.Count = 0 Then
            Return
        End If
        Dim nsp As New Xml.Serialization.XmlSerializerNamespaces()
        Dim xs As New Xml.Serialization.XmlSerializer(Me.DataType)
#If Not UNICOE Then
      ' An empty prefix/namespace pair keeps XmlSerializer from adding xsi and xsd declarations to
      ' every item element. This applies unless the UNICOE symbol is defined.
      nsp.Add("", "")
#End If
        For Each item As Object In DataItems
            xs.Serialize(writer, item, nsp)
        Next
    End Sub
#End Region


End Class

End Namespace
