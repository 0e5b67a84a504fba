' Holds one pipe hanger factor row keyed by material, nominal diameter and a pipe kind. The pipe
' kind is stored as two strings: an insulation flag ("", "是" or "否") and a pipe type ("横管", with
' anything else read as 立管). DataType folds these two strings into one enum value and splits it
' back. CompareTo orders rows by material, that enum, diameter and factor. Rows are built either
' from an XML Factor element or from a material and diameter with defaults.
Imports System.Windows.Forms

Namespace Plumbing
<Serializable()> _
Public Class PipeHangerDataC
    Implements IComparable(Of PipeHangerDataC)
    Private _diameter As Double
    Private _hangerFactor As Double
    Private _material As String
    Private _insulation As String
    Private _pipeType As String
    '合并管材  公称直径  保温  管道类型 系数
    <System.ComponentModel.DisplayName("材质")> _
    Public Property Material As String
        Get
            Return Me._material
        End Get
        Set(value As String)
            value = UCase(value.Trim)
            If value.Length = 0 Then
                MessageBox.Show("管道材质不能为空。", "提示")
            Else
                Me._material = value
            End If
        End Set
    End Property
    <System.ComponentModel.DisplayName("公称直径(mm)")> _
    Public Property Diameter As Double
        Get
            Return Me._diameter
        End Get
        Set(value As Double)
            If value > 0 Then
                Me._diameter = value
            Else
                MessageBox.Show("管道管径需为大于0的值。", "提示")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hidden from property grids and set only through DataType or the constructors.
    ''' </summary>
    <System.ComponentModel.DisplayName("保温")> _
    <System.ComponentModel.Browsable(False)> _
    Friend ReadOnly Property Insulation As String
        Get
            Return Me._insulation
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DisplayName("管道类型")> _
    Friend ReadOnly Property PipeType As String
        Get
            Return Me._pipeType
        End Get
    End Property
    <System.ComponentModel.DisplayName("系数")> _
    Public Property HangerFactor As Double
        Get
            Return Me._hangerFactor
        End Get
        Set(value As Double)
            If value > 0 Then
                Me._hangerFactor = value
            Else
                MessageBox.Show("支架系数必须大于0。", "提示")
            End If
        End Set
    End Property
    Public Enum PipeHangerDataType
        立管
        横管
        立管保温
        横管保温
        立管不保温
        横管不保温
    End Enum

    <System.ComponentModel.DisplayName("类型")> _
    Public Property DataType As PipeHangerDataType
        Get
            ' Empty insulation means the row does not distinguish insulated from bare pipe. Only
            ' "是" counts as insulated, so any other non-empty text maps to the 不保温 kinds.
            If Me._insulation.Length = 0 Then
                ' Any pipe type other than "横管", including an empty one, is treated as 立管.
                If Me._pipeType = "横管" Then
                    Return PipeHangerDataType.横管
                Else
                    Return PipeHangerDataType.立管
                End If
            Else
                If Me._insulation = "是" Then
                    If Me._pipeType = "横管" Then
                        Return PipeHangerDataType.横管保温
                    Else
                        Return PipeHangerDataType.立管保温
                    End If
                Else
                    If Me._pipeType = "横管" Then
                        Return PipeHangerDataType.横管不保温
                    Else
                        Return PipeHangerDataType.立管不保温
                    End If
                End If
            End If

        End Get
        Set(value As PipeHangerDataType)
            ' Case Else catches 立管不保温 and any integer outside the enum, and both are stored as 否
            ' with 立管.
            Select Case value
                Case PipeHangerDataType.横管
                    Me._insulation = ""
                    Me._pipeType = "横管"
                Case PipeHangerDataType.立管
                    Me._insulation = ""
                    Me._pipeType = "立管"
                Case PipeHangerDataType.横管保温
                    Me._insulation = "是"
                    Me._pipeType = "横管"
                Case PipeHangerDataType.立管保温
                    Me._insulation = "是"
                    Me._pipeType = "立管"
                Case PipeHangerDataType.横管不保温
                    Me._insulation = "否"
                    Me._pipeType = "横管"
                Case Else
                    Me._insulation = "否"
                    Me._pipeType = "立管"
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Attribute strings are converted to Double implicitly, so a missing Diameter or Value gives
    ''' an empty string and the conversion throws. A missing PipeType or Insulation becomes "",
    ''' which DataType reads as 立管 with no insulation distinction. Values are stored without the
    ''' setter checks.
    ''' </summary>
    Sub New(material As String, nodeFactor As System.Xml.XmlElement)
        Me._material = material
        Me._diameter = nodeFactor.GetAttribute("Diameter")
        Me._hangerFactor = nodeFactor.GetAttribute("Value")
        Me._pipeType = nodeFactor.GetAttribute("PipeType")
        Me._insulation = nodeFactor.GetAttribute("Insulation")
    End Sub
    ''' <summary>
    ''' Defaults to 横管不保温 with factor 0, a value the HangerFactor setter would refuse.
    ''' </summary>
    Public Sub New(material As String, diameter As Double)
        Me._material = material
        Me._diameter = diameter
        Me._hangerFactor = 0
        Me._insulation = "否"
        Me._pipeType = "横管"
    End Sub
    Public Function CompareTo(other As PipeHangerDataC) As Integer Implements IComparable(Of PipeHangerDataC).CompareTo
        Dim result As Integer = Me._material.CompareTo(other._material)
        If result = 0 Then
            ' The enum compares by its declared order. Within one material, 立管 rows come first,
            ' then 横管, 立管保温, 横管保温, 立管不保温 and 横管不保温.
            result = Me.DataType.CompareTo(other.DataType)
            If result = 0 Then
                result = Me._diameter.CompareTo(other._diameter)
                If result = 0 Then
                    result = Me._hangerFactor.CompareTo(other._hangerFactor)
                End If
            End If
        End If
        Return result
    End Function

End Class
End Namespace
