' Represents one conduit sizing row: the conduit diameter to use for a given pipe material, wire
' cross-section area and range of wire counts. Each setter checks its input, and a bad value
' either shows a message box or is silently ignored, leaving the earlier value in place. The
' wire-count range lives in two byte fields that StartWiringCount and EndWiringCount keep from
' crossing. The WiringCount string property parses and formats that range for display and for XML.
' CompareTo gives List.Sort in the owning model its order.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization

Namespace AzData.CalcParameter
<XmlRoot("Diameter")>
Public Class PipeDiameterDataA
    Implements IComparable(Of PipeDiameterDataA)

    ''' <summary>
    ''' New rows, such as those created by AddByMaterial, start from these values: material SC, area
    ''' 2.5, 1–4 wires and diameter 15.
    ''' </summary>
    Private _wiringArea As Double = 2.5
    Private _pipeDiameter As Double = 15
    Private _pipeMaterial As String = "SC"
    Private _startWiringCount As Byte = 1
    Private _endWiringCount As Byte = 4

    ''' <summary>
    ''' 指示配管使用的的材质信息
    ''' </summary>
    <XmlAttribute("Material"), DisplayName("材质"), Description("指示配管的材质信息")>
    Public Property PipeMaterial() As String
        Get
            Return _pipeMaterial
        End Get
        Set(value As String)
            ' Materials are stored trimmed and upper-cased, so "sc " becomes "SC"; a Nothing value
            ' throws on Trim.
            value = UCase(value.Trim)

            If value.Length = 0 Then
                MessageBox.Show("配管材质不能为空", "提示")
                Return
            End If

            If value = _pipeMaterial Then Return

            _pipeMaterial = value
        End Set
    End Property

    <Browsable(False), XmlIgnore()>
    Public Property StartWiringCount As Byte
        Get
            Return _startWiringCount
        End Get
        Set(ByVal value As Byte)
            ' Both guards keep start ≤ end by silently ignoring a value that would cross, so
            ' moving a range above its current end needs EndWiringCount set first.
            If value > _endWiringCount Then Return

            _startWiringCount = value
        End Set
    End Property

    <Browsable(False), XmlIgnore()>
    Public Property EndWiringCount As Byte
        Get
            Return _endWiringCount
        End Get
        Set(ByVal value As Byte)
            If value < _startWiringCount Then Return

            _endWiringCount = value
        End Set
    End Property

    <XmlAttribute("WiringCount"), DisplayName("配线根数"), Description("指示当前配管管径对应的配线根数范围，格式为1或1～5"), Browsable(True)>
    Public Property WiringCount As String
        Get
            ' A single count formats as "3" and a range as "2～5" with a full-width tilde, which
            ' the setter's range pattern accepts back as its separator.
            If _startWiringCount = _endWiringCount Then
                Return _startWiringCount.ToString()
            Else
                Return _startWiringCount & "～" & _endWiringCount
            End If
        End Get
        Set(ByVal value As String)
            value = value.Trim

            '检测是否只有一个配线数的识别格式
            If Regex.IsMatch(value, "^\d+$") Then
                ' Text made only of digits is read as one count: "0" or "000" is refused, "05"
                ' becomes 5, and anything above 255 fails Byte.TryParse and is refused.
                If Regex.IsMatch(value, "^0+$") Then
                    MessageBox.Show("配线根数必须是大于等于1的整数", "提示")
                    Return
                End If

                Dim wiringCountByte As Byte
                If Byte.TryParse(value, wiringCountByte) Then
                    ' The fields are written directly, bypassing the StartWiringCount and
                    ' EndWiringCount guards, so a single value can move the range up or down.
                    _startWiringCount = wiringCountByte
                    _endWiringCount = wiringCountByte
                Else
                    MessageBox.Show("配线根数最大值不能超过255", "提示")
                End If

                Return
            End If

            Dim matchs As Match = Regex.Match(value, "^(?<A>[1-9]\d*)\D(?<B>[1-9]\d*)$") '拆分数字的起止部分
            ' Text that is neither plain digits nor two numbers split by exactly one non-digit
            ' character, such as "1 - 5" or "02～5", is ignored with no message.
            If Not matchs.Success Then
                Return
            End If

            Dim startByte As Byte
            Dim endByte As Byte
            If Not (Byte.TryParse(matchs.Groups("A").Value, startByte) AndAlso Byte.TryParse(matchs.Groups("B").Value, endByte)) Then
                MessageBox.Show("配线根数最大值不能超过255。", "提示")
                Return
            End If

            ' For example, "5～2" parses but is refused here, while "2-5" sets the range to 2
            ' through 5.
            If startByte > endByte Then
                MessageBox.Show("配线根数起始值不能大于终止值。", "提示")
                Return
            End If

            _startWiringCount = startByte
            _endWiringCount = endByte
        End Set
    End Property

    ''' <summary>
    ''' 指示配线根数对应的配线截面面积限定值
    ''' </summary>
    <XmlAttribute("WiringArea"), Description("指示当前配管管径对应的配线截面面积值，单位：mm² "), DisplayName("配线面积")>
    Public Property WiringArea() As Double
        Get
            Return _wiringArea
        End Get
        Set(value As Double)
            '忽略等值数据设定请求
            If value = _wiringArea Then Return

            '检测数据合法性
            If value <= 0 Then
                MessageBox.Show("配线截面面积值必须为大于0的值", "提示")
                Return
            End If

            '接受新的设定值
            _wiringArea = value
        End Set
    End Property

    ''' <summary>
    ''' 指示指定配管材质、截面面积、配线根素下的管径数值，单位：mm
    ''' </summary>
    <XmlAttribute("Value"), DisplayName("管径"), Description("指示在当前配管材质、配线根数、配线规格组合下的配管管径取值")>
    Public Property PipeDiameter() As Double
        Get
            Return _pipeDiameter
        End Get
        Set(value As Double)
            '检测下限
            If value <= 0 Then
                MessageBox.Show("配管管径值必须大于0", "提示")
                Return
            End If

            _pipeDiameter = value
        End Set
    End Property

    Private Function CompareTo(ByVal other As PipeDiameterDataA) As Integer Implements IComparable(Of PipeDiameterDataA).CompareTo
        ' Rows sort by material using culture-sensitive String.CompareTo, then by wiring area,
        ' then by start count. End count and diameter are not compared, so rows that tie on these
        ' three keys have no fixed relative order under List.Sort.
        Dim val As Integer = _pipeMaterial.CompareTo(other._pipeMaterial)
        If val = 0 Then
            val = _wiringArea.CompareTo(other._wiringArea)
            If val = 0 Then
                val = _startWiringCount.CompareTo(other._startWiringCount)
            End If
        End If

        Return val
    End Function
End Class

End Namespace
