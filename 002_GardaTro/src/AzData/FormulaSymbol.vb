' Describes one formula symbol: its text, meaning and conversion factor to the standard unit. The
' XmlAttribute marks map each property to an attribute of a Symbol element, and the parameterless
' constructor lets XmlSerializer create instances.
Imports System.ComponentModel
Imports System.Xml.Serialization
Namespace AzData
''' <summary>
''' 公式符号
''' </summary>
''' <remarks></remarks>
<XmlRoot("Symbol")>
Public Class FormulaSymbol

    Public Sub New()
    End Sub

    <Description("公式符号文本值")>
    <XmlAttribute("Name")>
    Public Property Name As String

    <Description("公式符号含义描述")>
    <XmlAttribute("Description")>
    Public Property Description As String


    ''' <summary>
    ''' The factor is stored without checks, so zero or negative values are accepted.
    ''' </summary>
    Private _Factor As Double
    <XmlAttribute("Factor")>
    <Description("当前符号进行运算时，与标准计量单位进行换算的系数")>
    Public Property Factor() As Double
        Get
            Return _Factor
        End Get
        Set(value As Double)
            _Factor = value
        End Set
    End Property
End Class
End Namespace
