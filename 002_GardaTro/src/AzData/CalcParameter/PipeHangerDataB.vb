' Holds one pipe hanger row, a diameter in millimetres and its hanger factor, and sorts by
' diameter so that PipeHangerModelB can order its list.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace AzData.CalcParameter
#Region "配管支架"
<XmlRoot("Factor")>
Public Class PipeHangerDataB
    Implements IComparable(Of PipeHangerDataB)

    Public Sub New()

    End Sub

    Private _diameter As Double = 15
    ' 指示适用的管径信息，单位：mm
    <DisplayName("管径(mm)"), Description("适用当前支架系数的配管管径值，单位：mm"), XmlAttribute("Diameter")> _
    Public Property Diameter() As Double
        Get
            Return _diameter
        End Get
        Set(ByVal value As Double)
            ' Zero or negative values are ignored without a message, leaving the default 15 (or
            ' 0.149 for Factor) or the earlier value.
            If value <= 0 Then Return

            _diameter = value
        End Set
    End Property

    Private _factor As Double = 0.149
    ' 指示当前配管的支架系数
    <DisplayName("系数"), XmlAttribute("Value"), Description("适用当前管径的支架换算系数")> _
    Public Property Factor() As Double
        Get
            Return _factor
        End Get
        Set(ByVal value As Double)
            If value <= 0 Then Return
            _factor = value
        End Set
    End Property

    Private Function CompareTo(ByVal other As PipeHangerDataB) As Integer Implements IComparable(Of PipeHangerDataB).CompareTo
        Return Me.Diameter.CompareTo(other.Diameter)
    End Function

End Class
#End Region
End Namespace
