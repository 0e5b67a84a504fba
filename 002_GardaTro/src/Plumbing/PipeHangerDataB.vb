' Holds one pipe hanger factor row: a system type, a nominal diameter and a factor. The
' constructor stores values as given. The setters trim and uppercase the system type, and they
' reject empty text or non-positive numbers with a message box while keeping the old value. Rows
' sort by system type, then diameter, then factor.
Imports System.Windows.Forms

Namespace Plumbing
''' <summary>
''' 管道安装 托架与托座 数据
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class PipeHangerDataB
    Implements IComparable(Of PipeHangerDataB)
    ''' <summary>
    ''' No validation runs here, so a factor of 0, as passed by PipeHangerTableB.AddRow, is kept.
    ''' </summary>
    Sub New(systemType As String, diameter As Double, hangerFactor As Double)
        Me._sysType = systemType
        Me._diameter = diameter
        Me._hangerFactor = hangerFactor
    End Sub
    Private _sysType As String
    <System.ComponentModel.DisplayName("系统类型")> _
    Public Property SysType As String
        Get
            Return Me._sysType
        End Get
        Set(value As String)
            value = UCase(value.Trim)
            If value.Length = 0 Then
                MessageBox.Show("系统类型不能为空。", "提示")
            Else
                Me._sysType = value
            End If
        End Set
    End Property
    Private _diameter As Double
    <System.ComponentModel.DisplayName("公称直径(mm)")> _
    Public Property Diameter As Double
        Get
            Return Me._diameter
        End Get
        Set(value As Double)
            If value > 0 Then
                Me._diameter = value
            Else
                MessageBox.Show("公称直径须大于0。", "提示")
            End If

        End Set
    End Property
    Private _hangerFactor As Double
    <System.ComponentModel.DisplayName("系数")> _
    Public Property HangerFactor As Double
        Get
            Return Me._hangerFactor
        End Get
        Set(value As Double)
            If value > 0 Then
                Me._hangerFactor = value
            Else
                MessageBox.Show("管道支架系数值须大于0。", "提示")
            End If
        End Set
    End Property
    Public Function CompareTo(other As PipeHangerDataB) As Integer Implements IComparable(Of PipeHangerDataB).CompareTo
        ' The system type comparison is culture-sensitive. Rows with equal system and diameter
        ' fall back to the factor, so rows that differ only in factor still get a definite order.
        Dim result As Integer = Me._sysType.CompareTo(other._sysType)
        If result = 0 Then
            result = Me._diameter.CompareTo(other._diameter)
            If result = 0 Then
                result = Me._hangerFactor.CompareTo(other._hangerFactor)
            End If
        End If
        Return result
    End Function

End Class
End Namespace
