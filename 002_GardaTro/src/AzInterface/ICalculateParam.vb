' Declares a generic contract for a list of rows of the given type that can act as an IListSource
' binding source, be read from and written to XML elements, and have rows removed by value or by
' index.
Imports System.ComponentModel
Imports System.Xml
Namespace AzInterface
''' <summary>
''' 用于控件项目参数的接口，设计一个控件表格，一行记录是一个设备信息。节点，支撑，阀门、弯头等规格
''' </summary>
''' <typeparam name="Type">行类型</typeparam>
Public Interface ICalculateParam(Of [Type])
    Inherits IListSource

    Sub ReadXmlNode(ByVal nodeXml As XmlElement, ParamArray propertyName() As String)

    Function WriteXmlNode(ByVal nodeXml As XmlElement, ByVal nodeName As String, ParamArray propertyName() As String) As Boolean

    '列表中移除选定的记录项目
    Function RemoveRow(ByVal row As [Type]) As Boolean
    '列表中移除指定索引的行记录
    Sub RemoveAt(ByVal index As Integer)

End Interface

End Namespace
