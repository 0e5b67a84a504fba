' Defines the per-system insulation thickness table. Each ConduitInsulateSystemA holds
' ConduitInsulateThicknessDataA rows, and each row gives a thickness for pipes whose size D
' satisfies StartSize < D ≤ EndSize. The attributes map the classes to XML through XmlSerializer
' and label them for a property grid, where the range is edited as one SizeRange string. Setters
' keep the start strictly below the end and the thickness positive by ignoring values that would
' break this.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml.Serialization

Namespace AzData.CalcParameter

    <XmlRoot("Thickness")>
    Public Class ConduitInsulateThicknessDataA
        Implements IComparable(Of ConduitInsulateThicknessDataA)
        ''' <summary>
        ''' Defaults to the range 0 to 200 with a thickness of 15, so StartSize &lt; EndSize holds
        ''' from construction.
        ''' </summary>
        Private _startSize As UShort = 0, _endSize As UShort = 200
        Private _thickness As Double = 15

        <Browsable(False)>
        <XmlAttribute("EndSize")>
        Public Property EndSize As UShort
            Get
                Return Me._endSize
            End Get
            Set(ByVal value As UShort)
                ' Each bound is checked against the other, so moving a range upward requires
                ' setting EndSize first. From 0–200, setting StartSize to 300 is ignored, while
                ' setting EndSize to 400 and then StartSize to 300 works.
                If value <= Me._startSize Then
                    Return
                End If

                Me._endSize = value
            End Set
        End Property

        <XmlAttribute("StartSize")>
        <Browsable(False)>
        Public Property StartSize As UShort
            Get
                Return Me._startSize
            End Get
            Set(ByVal value As UShort)
                If value >= Me._endSize Then
                    Return
                End If

                Me._startSize = value
            End Set
        End Property

        <DisplayName("管径(mm)")>
        <Description("管道尺寸范围，用于指示一定范围的管径的管道保温厚度取值")>
        <XmlIgnore>
        Public Property SizeRange As String
            Get
                ' Shown as, for example, 0＜D≤200, which reflects the lower-exclusive,
                ' upper-inclusive range.
                Return Me._startSize & "＜D≤" & Me._endSize
            End Get
            Set(ByVal value As String)
                ' Text that does not match AzRegex.ReIntValueRange is ignored without any message;
                ' groups A and C supply the lower and upper bound.
                Dim match As Match = AzRegex.ReIntValueRange.Match(value.Trim)
                If Not match.Success Then
                    Return
                End If

                Dim upSize, downSize As UInt16
                ' Fails when a bound lies outside 0..65535; the user sees a dialog and the range
                ' stays unchanged.
                If Not (UInt16.TryParse(match.Groups("A").Value, downSize) AndAlso UInt16.TryParse(match.Groups("C").Value, upSize)) Then
                    MessageBox.Show("输入不合法，管径最大值不能超过" & UInt16.MaxValue, "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If

                ' Equal bounds are rejected too, so 100 to 100 shows the dialog.
                If downSize >= upSize Then
                    MessageBox.Show("输入不合法，管径的起始值必须小于终止值。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If

                ' The fields are written directly, bypassing the bound setters; this is safe
                ' because the check above already guarantees start < end and avoids the setters'
                ' ordering problem.
                Me._startSize = downSize
                Me._endSize = upSize
            End Set
        End Property

        <XmlAttribute("Value")>
        <DisplayName("保温厚度(mm)")>
        <Description("管道保温厚度值，该值必须为大于0的数值，单位：mm")>
        Public Property Thickness As Double
            Get
                Return Me._thickness
            End Get
            Set(ByVal value As Double)
                ' Zero or negative values are ignored, so the previous thickness (15 by default)
                ' remains.
                If value > 0 Then
                    Me._thickness = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Rows are ordered by their lower bound only.
        ''' </summary>
        Private Overloads Function CompareTo(ByVal other As ConduitInsulateThicknessDataA) As Integer Implements IComparable(Of ConduitInsulateThicknessDataA).CompareTo
            Return Me._startSize.CompareTo(other._startSize)
        End Function
    End Class

    <XmlRoot("System")>
    Public Class ConduitInsulateSystemA
        Implements IComparable(Of ConduitInsulateSystemA)
        Private _insulateThicknesses As New List(Of ConduitInsulateThicknessDataA)

        <Description("适用当前保温厚度取值的管道所属系统")>
        <DisplayName("系统")>
        <XmlAttribute("Name")>
        Public Property SystemType As AzEnum.AzSystemType = AzEnum.AzSystemType.给水

        <Browsable(False)>
        <XmlElement("Thickness")>
        Public ReadOnly Property InsulateThicknessItem As List(Of ConduitInsulateThicknessDataA)
            Get
                Return Me._insulateThicknesses
            End Get
        End Property

        ''' <summary>
        ''' Systems sort by the underlying enum value, not by name.
        ''' </summary>
        Private Overloads Function CompareTo(ByVal other As ConduitInsulateSystemA) As Integer Implements IComparable(Of ConduitInsulateSystemA).CompareTo
            Return Me.SystemType.CompareTo(other.SystemType)
        End Function
    End Class

End Namespace
