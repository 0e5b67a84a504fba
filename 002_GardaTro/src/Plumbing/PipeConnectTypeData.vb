' Holds one pipe connection row: a material, a size range and the connection type used in that
' range. The range has an exclusive integer start and an inclusive end that is either a positive
' integer or "+∞". Setters trim and uppercase text, and they reject empty or out-of-order values
' with a message box while keeping the old value. Rows sort by material and then by start size.
Imports GardaTro.AzData
Imports System.Windows.Forms

Namespace Plumbing
''' <summary>
''' 管道安装 管道连接方式 数据
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class PipeConnectTypeData
    Implements IComparable(Of PipeConnectTypeData)
    Private _startSize As UShort
    Private _endSize As String
    Private _material As String
    Private _connectType As String
    <System.ComponentModel.DisplayName("材质")> _
    Public Property Material As String
        Get
            Return Me._material
        End Get
        Set(value As String)
            ' Stored in upper case, so "pe" and "PE" become the same material for sorting and for
            ' grouping when written.
            value = UCase(value.Trim)
            If value.Length = 0 Then
                MessageBox.Show("管道材质不能为空。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                Me._material = value
            End If
        End Set
    End Property
    Friend Property StartSize As UShort
        Get
            Return Me._startSize
        End Get
        Set(value As UShort)
            ' With an end of "+∞" any start is accepted; otherwise an end of "50" rejects a start
            ' of 50 or more.
            If Me._endSize <> "+∞" AndAlso value >= CUShort(Me._endSize) Then
                MessageBox.Show("起始管径必须小于终止管径值。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                Me._startSize = value
            End If
        End Set
    End Property
    Friend Property EndSize As String
        Get
            Return Me._endSize
        End Get
        Set(value As String)
            value = value.Trim
            ' End sizes follow the same rule as elsewhere: a positive integer without a leading
            ' zero, or "+∞".
            If System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*$") OrElse value = "+∞" Then
                Me._endSize = value
            Else
                MessageBox.Show("终止尺寸输入值不合法。", "提示")
            End If
        End Set
    End Property
    <System.ComponentModel.DisplayName("管径(mm)")> _
    Public Property SizeRange As String
        Get
            ' Shows the range as start＜D≤end, for example "0＜D≤+∞" for a row made by AddRow.
            Return Me._startSize & "＜D≤" & Me._endSize
        End Get
        Set(value As String)
            ' Groups "A" and "C" of the shared range pattern are taken as start and end. Input
            ' that does not match is ignored without a message.
            Dim rangeMatch As System.Text.RegularExpressions.Match = AzRegex.ReValueRange.Match(value.Trim)
            If rangeMatch.Success Then
                ' The order check runs only when the end is numeric, so an end of "+∞" is always
                ' accepted. For example, start 50 with end 25 is rejected, while start 15 with end
                ' 50 sets both values.
                If IsNumeric(rangeMatch.Groups("C").Value) AndAlso CUShort(rangeMatch.Groups("A").Value) >= CInt(rangeMatch.Groups("C").Value) Then
                    MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                Else
                    Me._startSize = CUShort(rangeMatch.Groups("A").Value)
                    Me._endSize = rangeMatch.Groups("C").Value
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.DisplayName("连接方式")> _
    Public Property ConnectType As String
        Get
            Return Me._connectType
        End Get
        Set(value As String)
            value = UCase(value.Trim)
            If value.Length = 0 Then
                MessageBox.Show("管道连接方式不能为空。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                Me._connectType = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Fields are assigned directly, so no setter checks run. Every new row starts with connection
    ''' type 螺纹连接.
    ''' </summary>
    Public Sub New(material As String, startSize As UShort, endSize As String)
        Me._material = material
        Me._startSize = startSize
        Me._endSize = endSize
        Me._connectType = "螺纹连接"
    End Sub
    Private Function CompareTo(other As PipeConnectTypeData) As Integer Implements IComparable(Of PipeConnectTypeData).CompareTo
        ' String.CompareTo is culture-sensitive. A tie on material falls back to start size, so
        ' end size and connection type never affect the order.
        Dim result As Integer = Me._material.CompareTo(other._material)
        If result = 0 Then
            result = Me._startSize.CompareTo(other._startSize)
        End If
        Return result
    End Function
End Class
End Namespace
