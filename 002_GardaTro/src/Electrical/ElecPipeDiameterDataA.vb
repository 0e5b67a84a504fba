' Describes one conduit sizing rule: for a pipe material, a wire cross-section area and a wire
' count or count range, the pipe diameter to use. Setters validate grid edits and show a message
' instead of storing bad values, while both constructors assign fields directly. The XML attribute
' names match the ones ElecPipeDiameterTableA reads and writes, and CompareTo gives that table its
' sort order.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization
Imports GardaTro.AzData

Namespace Electrical
    <XmlRoot("Diameter")>
    Public Class ElecPipeDiameterDataA
        Implements IComparable(Of ElecPipeDiameterDataA)
        Private _wiringArea As Double
        Private _pipeDiameter As Double
        Private _pipeMaterial As String
        Private _wiringCount As String

        <DisplayName("材质")>
        <XmlAttribute("Material")>
        <Description("指示配管的材质信息")>
        Public Property PipeMaterial As String
            Get
                Return _pipeMaterial
            End Get
            Set(value As String)
                ' Edited materials are stored upper-cased, so "pvc" and "PVC" entered in the grid
                ' end up equal.
                value = UCase(value.Trim)
                If value.Length = 0 Then
                    MessageBox.Show("配管材质不能为空", "提示")
                ElseIf value <> _pipeMaterial Then
                    _pipeMaterial = value
                End If
            End Set
        End Property

        <XmlAttribute("WiringCount")>
        <Browsable(True)>
        <Description("指示当前配管管径对应的配线根数范围，格式为1或1～5")>
        <DisplayName("配线根数")>
        Property WiringCount As String
            Get
                Return _wiringCount
            End Get
            Set(value As String)
                value = value.Trim()
                If value = _wiringCount Then Exit Property

                ' A plain number must be at least 1, so "0" is refused.
                If Regex.IsMatch(value, "^\d+$") Then
                    If CInt(value) < 1 Then
                        MessageBox.Show("配线根数必须是大于等于1的整数", "提示")
                    Else
                        _wiringCount = value
                    End If
                Else '1～8
                    ' A range is two numbers without leading zeros joined by any single non-digit
                    ' and is saved with "～". For example, "1-8" becomes "1～8" and "5-3" is
                    ' refused. Text matching neither form is dropped without a message.
                    Dim mt As Match = Regex.Match(value, "^(?<A>[1-9]\d*)\D(?<B>[1-9]\d*)$")
                    If Not mt.Success Then Exit Property

                    If CInt(mt.Groups("A").Value) < 1 OrElse CInt(mt.Groups("B").Value) <= CInt(mt.Groups("A").Value) Then
                        MessageBox.Show("配线根数""" & value & """输入不合法。", "提示")
                    Else
                        _wiringCount = mt.Groups("A").Value & "～" & mt.Groups("B").Value
                    End If
                End If
            End Set
        End Property

        <DisplayName("配线面积")>
        <XmlAttribute("WiringArea")>
        <Description("指示当前配管管径对应的配线截面面积值，单位：mm² ")>
        Property WiringArea As Double
            Get
                Return _wiringArea
            End Get
            Set(value As Double)
                ' Re-entering the current value does nothing; otherwise only positive areas are
                ' kept.
                If value = _wiringArea Then
                ElseIf value > 0 Then
                    _wiringArea = value
                Else
                    MessageBox.Show("配线截面面积值必须为大于0的值", "提示")
                End If
            End Set
        End Property

        <DisplayName("管径")>
        <XmlAttribute("Value")>
        <Description("指示在当前配管材质、配线根数、配线规格组合下的配管管径取值")>
        Property PipeDiameter As Double
            Get
                Return _pipeDiameter
            End Get
            Set(value As Double)
                If value > 0 Then
                    _pipeDiameter = value
                Else
                    MessageBox.Show("配管管径值必须大于0", "提示")
                End If
            End Set
        End Property

        Public Sub New()
            _pipeMaterial = "PVC"
            _wiringCount = "1～3"
            _wiringArea = 2.5
            _pipeDiameter = 16
        End Sub

        ''' <summary>
        ''' Stores values as given without the setter checks; the table's ReadXmlNode and AddRow
        ''' build rows this way.
        ''' </summary>
        Public Sub New(pipeMaterial As String, wiringCount As String, pipeDiameter As Double, wiringArea As Double)
            _pipeMaterial = pipeMaterial
            _wiringCount = wiringCount
            _wiringArea = wiringArea
            _pipeDiameter = pipeDiameter
        End Sub

        Public Overrides Function GetHashCode() As Integer
            ' Hashes the joined text of all four fields, so rows equal in every field give the
            ' same value.
            Return (_pipeMaterial & _wiringCount & _wiringArea & _pipeDiameter).GetHashCode()
        End Function

        Private Function IComparableElecPipeDiameterData_CompareTo(other As ElecPipeDiameterDataA) As Integer Implements IComparable(Of ElecPipeDiameterDataA).CompareTo
            ' Orders by material, then wire area, then the lower bound of the wire count: "1～3"
            ' ranks before "4" since 1 < 4. Pipe diameter is not compared.
            Dim intResult As Integer = _pipeMaterial.CompareTo(other._pipeMaterial)
            If intResult = 0 Then
                intResult = _wiringArea.CompareTo(other._wiringArea)
                If intResult = 0 Then
                    Dim strArryAlpha As String() = _wiringCount.Split("～"c)
                    Dim strArryBeta As String() = other._wiringCount.Split("～"c)
                    intResult = CInt(strArryAlpha(0)).CompareTo(CInt(strArryBeta(0)))
                End If
            End If
            Return intResult
        End Function
    End Class
End Namespace
