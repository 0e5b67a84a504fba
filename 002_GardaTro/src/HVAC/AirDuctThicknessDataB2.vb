' Holds one row of duct sheet thickness data. A row has an integer start size, a text end size,
' and separate thickness strings for high-pressure and non-high-pressure ducts. Each string setter
' trims its input and checks it against a pattern. On failure it shows a message box and keeps the
' previous value instead of throwing.
Imports System.Windows.Forms

Namespace HVAC
''' <summary>
''' 风管板材厚度数据（金属风管材料厚度 大于1000mm）
''' </summary>
''' <remarks></remarks>
Public Class AirDuctThicknessDataB2
    Implements IComparable(Of AirDuctThicknessDataB2)
    Private _terminalSize As String '终止边长，B2数据用于2000～4000尺寸，可取单一值 
    Private _UnHighPressureThickness As String '厚度值
    Private _highPressureThickness As String '高压风管 
    ''' <summary>
    ''' Every pair compares as equal, so sorting a list of these rows with this comparer does not
    ''' order them by size.
    ''' </summary>
    Public Overloads Function CompareTo(other As AirDuctThicknessDataB2) As Integer Implements IComparable(Of AirDuctThicknessDataB2).CompareTo
        Return 0
    End Function
    Friend Property startSize As UShort
    Public Property EndSize As String
        Get
            Return _terminalSize
        End Get
        Set(value As String)
            value = value.Trim
            ' Accepts "+∞" or a positive integer with no leading zero. For example "4000" passes,
            ' while "04000" and "4000.5" are rejected.
            If value = "+∞" OrElse System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*$") Then
                Me._terminalSize = value
            Else
                MessageBox.Show("终止尺寸输入值不合法。")
            End If
        End Set
    End Property

    Public Property UnHighPressure As String
        Get
            Return Me._UnHighPressureThickness
        End Get
        Set(value As String)
            value = value.Trim
            ' The pattern needs a leading digit of 1 to 9, so "1.2" passes but "0.75" and "1." are
            ' rejected.
            If Not System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*(?:\.\d+)?$") Then
                MessageBox.Show("风管板材厚度输入值不合法。")
            Else
                Me._UnHighPressureThickness = value
            End If
        End Set
    End Property

    Public Property HighPressure As String
        Get
            Return Me._highPressureThickness
        End Get
        Set(value As String)
            value = value.Trim
            If Not System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*(?:\.\d+)?$") Then
                MessageBox.Show("风管板材厚度输入值不合法。")
            Else
                Me._highPressureThickness = value
            End If
        End Set
    End Property

End Class
End Namespace
