Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace AzTool
''' <summary>
''' Modal dialog that edits a range "start＜symbol≤end". The symbol between the bounds comes from
''' the RangeValue set and is written back unchanged; OK closes only when both bounds are valid
''' and the start is below the end.
''' </summary>
Friend Class frmValueRangeSet

    Private _symbol As String = "x"

    ''' <summary>
    ''' 是否允许起止值为小数，否则须为整数
    ''' </summary>
    Public Property IsAllowDecimal As Boolean

    ''' <summary>
    ''' 范围值，如"0＜b≤1200"(AzRegex.ReValueRange的格式)。设置不合该格式的文本时清空起止值并保留原符号
    ''' </summary>
    Public Property RangeValue As String
        Get
            Return txtStartValue.Text.Trim & "＜" & _symbol & "≤" & txtEndValue.Text.Trim
        End Get
        Set(value As String)
            Dim m As Match = AzRegex.ReValueRange.Match(If(value, "").Trim)
            If m.Success Then
                txtStartValue.Text = m.Groups("A").Value
                _symbol = m.Groups("B").Value
                txtEndValue.Text = m.Groups("C").Value
            Else
                txtStartValue.Text = ""
                txtEndValue.Text = ""
            End If
            lblSymbol.Text = "＜" & _symbol & "≤"
        End Set
    End Property

    ''' <summary>
    ''' 确定按钮：起止值须为非负整数(允许小数时为非负数值)且起始值小于终止值，否则提示并保持对话框
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim pattern As String = If(IsAllowDecimal, "^[0-9]+(\.[0-9]+)?$", "^[0-9]+$")
        Dim startText As String = txtStartValue.Text.Trim, endText As String = txtEndValue.Text.Trim
        If Not (Regex.IsMatch(startText, pattern) AndAlso Regex.IsMatch(endText, pattern)) Then
            MessageBox.Show(If(IsAllowDecimal, "起始值和终止值须为非负数值。", "起始值和终止值须为非负整数。"), "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If Double.Parse(startText, CultureInfo.InvariantCulture) >= Double.Parse(endText, CultureInfo.InvariantCulture) Then
            MessageBox.Show("起始值须小于终止值。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
End Namespace
