Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' 字符串运算：计算式求值、条件判断、字符串散列及配线规格拆分
''' </summary>
Public Module StrOperate

    ''' <summary>
    ''' 计算纯数值表达式(如"2*100")，表达式为空或有误时返回0
    ''' </summary>
    Public Function CalcSimpleStrValue1(ByVal expression As String) As Double
        ' Failure also yields 0, so "", Nothing and "5-5" all return 0 and cannot be told apart
        ' from the result alone.
        Dim result As Double
        If TryCalculate(expression, result, Nothing) Then Return result
        Return 0
    End Function

    ''' <summary>
    ''' 计算带【说明】标注的计算式(如"10*0.1【外径】*3.14")，表达式有误时返回0
    ''' </summary>
    Public Function CalcSimpleStrValue2(ByVal expression As String) As Double
        Dim result As Double
        ' Labels are stripped before parsing: "10*0.1【外径】*3.14" is evaluated as 10*0.1*3.14 =
        ' 3.14.
        If TryCalculate(RemoveLabels(expression), result, Nothing) Then Return result
        Return 0
    End Function

    ''' <summary>
    ''' 以符号值替换计算式中的符号(长名称先替换，不区分大小写)后求值；存在未定义的符号或不合法的运算符组合时返回False
    ''' </summary>
    Public Function CalcSimpleStrValue3(ByVal expression As String, ByRef result As Double, ByVal symbolValues As Dictionary(Of String, String)) As Boolean
        Dim text As String = expression
        If text IsNot Nothing AndAlso symbolValues IsNot Nothing Then
            ' Longer keys go first so a key containing a shorter one, such as "DN" beside "D", is
            ' replaced whole.
            For Each symbol As KeyValuePair(Of String, String) In symbolValues.OrderByDescending(Function(item) item.Key.Length)
                If String.IsNullOrEmpty(symbol.Key) Then Continue For
                ' Parentheses keep the value's own precedence: with L = "2+3", "L*2" becomes
                ' "(2+3)*2" = 10, not 2+3*2 = 8.
                Dim symbolValue As String = "(" & symbol.Value & ")"
                ' The evaluator inserts the value literally, so "$" is not a group reference;
                ' replacements run in sequence, so a later key can match inside inserted text.
                text = Regex.Replace(text, Regex.Escape(symbol.Key), Function(m) symbolValue, RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)
            Next
        End If
        ' A null expression skips substitution and then fails the parser's empty check, returning
        ' False with result unchanged.
        Return TryCalculate(text, result, Nothing)
    End Function

    ''' <summary>
    ''' 计算工程量计算式(可带【说明】标注)，成功返回True及结果，失败返回False及错误信息
    ''' </summary>
    Public Function CalcSimpleStrValue5(ByVal expression As String, ByRef result As Double, ByRef errorMessage As String) As Boolean
        ' errorMessage gets the parser's message, such as 除数不能为零, only on failure; on success it
        ' keeps the caller's value.
        Return TryCalculate(RemoveLabels(expression), result, errorMessage)
    End Function

    ''' <summary>
    ''' 将计算式乘以个数，个数等于neutralCount时原样返回；含加减运算的计算式加括号，如("2.5+3", 2, 1)得"(2.5+3)*2"
    ''' </summary>
    Public Function CombineFormula(ByVal formula As String, ByVal count As Integer, ByVal neutralCount As Integer) As String
        If count = neutralCount Then Return formula
        ' Only + and - need brackets, since * and / bind as tightly as the appended *; a leading
        ' sign also triggers them: ("-2", 3, 1) gives "(-2)*3".
        If formula.IndexOfAny({"+"c, "-"c}) >= 0 Then Return "(" & formula & ")*" & count
        Return formula & "*" & count
    End Function

    ''' <summary>
    ''' 计算比较表达式，如"50>=40"、"'A'='A'"；比较运算符为= &lt;&gt; &gt; &lt; &gt;= &lt;=，可用And、Or连接。
    ''' 表达式不合法时抛出FormatException
    ''' </summary>
    Public Function CalcLogicExpression(ByVal expression As String) As Boolean
        Return New ExpressionParser(expression).ParseLogic()
    End Function

    ''' <summary>
    ''' 判断文本是否包含关键词；关键词可由"|"、","、"，"、"、"、";"、"；"分隔为多个可选词，任一词包含即为True。
    ''' 文本或关键词为空时返回False
    ''' </summary>
    Public Function IsContain(ByVal text As String, ByVal keyword As String) As Boolean
        If String.IsNullOrEmpty(text) OrElse String.IsNullOrEmpty(keyword) Then Return False
        ' Each separator character splits the keyword, so "PVC|JDG" matches text containing
        ' either; String.Contains compares ordinally and case-sensitively.
        For Each word As String In keyword.Split({"|"c, ","c, "，"c, "、"c, ";"c, "；"c}, StringSplitOptions.RemoveEmptyEntries)
            word = word.Trim
            If word.Length > 0 AndAlso text.Contains(word) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' BKDR字符串散列(种子131，取低31位)，结果恒大于0
    ''' </summary>
    Public Function GetBKDRHash(ByVal text As String) As Integer
        Dim hash As Long = 0
        If text IsNot Nothing Then
            For Each ch As Char In text
                ' Masking each step keeps hash under 2^31, so hash*131 plus a char code fits
                ' easily in a Long and the final CInt cannot overflow.
                hash = (hash * 131 + AscW(ch)) And &H7FFFFFFFL
            Next
        End If
        ' Empty or null text, or a hash that masks to 0, becomes 1 so the result stays above 0.
        If hash = 0 Then hash = 1
        Return CInt(hash)
    End Function

    ''' <summary>
    ''' 拆分配线规格，Key为材质、Value为截面规格：如"BV-2.5"得("BV","2.5")，"YJV-3*50+2*25"得("YJV","3*50+2*25")；
    ''' 无"-"分隔时得(规格, "")。是否捆绑敷设不改变规格文本的拆分
    ''' </summary>
    Public Function GetWiringModelInfo(ByVal model As String, ByVal isCombine As Boolean) As KeyValuePair(Of String, String)
        model = If(model, "").Trim
        Dim index As Integer = model.IndexOf("-"c)
        ' index > 0 means a leading '-' is not a separator, so "-2.5" gives ("-2.5", ""); only the
        ' first '-' splits, so "ZR-YJV-3*50" gives ("ZR", "YJV-3*50").
        If index > 0 Then
            Return New KeyValuePair(Of String, String)(model.Substring(0, index).Trim, model.Substring(index + 1).Trim)
        End If
        Return New KeyValuePair(Of String, String)(model, "")
    End Function

    Private Function RemoveLabels(ByVal expression As String) As String
        If expression Is Nothing Then Return Nothing
        ' Each 【...】 without nested brackets is removed; an unclosed 【 stays and later fails as an
        ' undefined symbol.
        Return Regex.Replace(expression, "【[^【】]*】", "")
    End Function

    Private Function TryCalculate(ByVal expression As String, ByRef result As Double, ByRef errorMessage As String) As Boolean
        Try
            ' Only FormatException is caught, which is how the parser reports the syntax and value
            ' errors it detects.
            Dim value As Double = New ExpressionParser(expression).ParseArithmetic()
            ' Double arithmetic overflows to Infinity without throwing, so such a result is turned
            ' into a FormatException here.
            If Double.IsInfinity(value) OrElse Double.IsNaN(value) Then Throw New FormatException("计算结果超出数值范围")
            ' result is written only on success; on failure the caller's variable keeps its
            ' previous value.
            result = value
            Return True
        Catch ex As FormatException
            errorMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 递归下降求值：数值、单引号字符串、+ - * /、括号(符号仅可位于表达式或括号的开头)、比较运算及And/Or
    ''' </summary>
    Private Class ExpressionParser
        Private ReadOnly _text As String
        Private _pos As Integer
        ''' <summary>
        ''' \G anchors the match at the start index given to Match, so the number must begin exactly
        ''' at _pos.
        ''' </summary>
        Private Shared ReadOnly reNumber As New Regex("\G[0-9]+(?:\.[0-9]+)?")

        Public Sub New(ByVal text As String)
            _text = If(text, "")
            If _text.Trim.Length = 0 Then Throw New FormatException("计算式不能为空")
        End Sub

        Public Function ParseArithmetic() As Double
            Dim value As Object = ParseSum()
            ' ExpectEnd runs before ToNumber, so trailing text is reported before a string result
            ' such as "'A'" is rejected.
            ExpectEnd()
            Return ToNumber(value)
        End Function

        Public Function ParseLogic() As Boolean
            Dim value As Boolean = ParseAnd()
            Do While TryKeyword("OR")
                ' The right side is parsed even when value is already True, so its text is
                ' consumed and its errors still surface.
                value = ParseAnd() Or value
            Loop
            ExpectEnd()
            Return value
        End Function

        Private Function ParseAnd() As Boolean
            Dim value As Boolean = ParseComparison()
            ' And is gathered inside each Or operand, so "1=0 And 2=2 Or 3=3" is (False And True)
            ' Or True = True.
            Do While TryKeyword("AND")
                value = ParseComparison() And value
            Loop
            Return value
        End Function

        Private Function ParseComparison() As Boolean
            Dim left As Object = ParseSum()
            SkipSpace()
            Dim op As String = Nothing
            ' Two-character operators are tried first; otherwise "<=" would match "<" and leave
            ' "=" as the start of the right operand, which fails.
            For Each candidate As String In {"<=", ">=", "<>", "=", "<", ">"}
                If String.CompareOrdinal(_text, _pos, candidate, 0, candidate.Length) = 0 Then
                    op = candidate
                    Exit For
                End If
            Next
            If op Is Nothing Then Throw New FormatException("缺少比较运算符")
            _pos += op.Length
            Dim right As Object = ParseSum()

            Dim order As Integer
            ' Numbers compare by value and strings ordinally, so "'a'='A'" is False; a number
            ' against a string throws.
            If TypeOf left Is Double AndAlso TypeOf right Is Double Then
                order = CDbl(left).CompareTo(CDbl(right))
            ElseIf TypeOf left Is String AndAlso TypeOf right Is String Then
                order = String.CompareOrdinal(CStr(left), CStr(right))
            Else
                Throw New FormatException("数值不能与字符串比较")
            End If
            Select Case op
                Case "=" : Return order = 0
                Case "<>" : Return order <> 0
                Case "<" : Return order < 0
                Case ">" : Return order > 0
                Case "<=" : Return order <= 0
                Case Else : Return order >= 0
            End Select
        End Function

        Private Function ParseSum() As Object
            SkipSpace()
            Dim value As Object
            ' A sign is accepted only before the first term and applies to the whole term: "-2*3"
            ' is -(2*3) = -6, and "2*-3" fails in ParsePrimary.
            If PeekChar() = "-"c Then
                _pos += 1
                value = -ToNumber(ParseTerm())
            ElseIf PeekChar() = "+"c Then
                _pos += 1
                value = ToNumber(ParseTerm())
            Else
                value = ParseTerm()
            End If
            Do
                SkipSpace()
                Dim op As Char = PeekChar()
                ' Any other character, such as ')' or a comparison operator, is left at _pos for
                ' the caller; terms combine left to right, so "8-3-2" is 3.
                If op <> "+"c AndAlso op <> "-"c Then Return value
                _pos += 1
                Dim right As Double = ToNumber(ParseTerm())
                If op = "+"c Then
                    value = ToNumber(value) + right
                Else
                    value = ToNumber(value) - right
                End If
            Loop
        End Function

        Private Function ParseTerm() As Object
            Dim value As Object = ParsePrimary()
            Do
                SkipSpace()
                Dim op As Char = PeekChar()
                If op <> "*"c AndAlso op <> "/"c Then Return value
                _pos += 1
                Dim right As Double = ToNumber(ParsePrimary())
                If op = "*"c Then
                    value = ToNumber(value) * right
                ElseIf right = 0 Then
                    Throw New FormatException("除数不能为零")
                Else
                    value = ToNumber(value) / right
                End If
            Loop
        End Function

        Private Function ParsePrimary() As Object
            SkipSpace()
            ' Reaching the end here means an operator with no operand after it, as in "2+".
            If _pos >= _text.Length Then Throw New FormatException("计算式不完整")
            Dim c As Char = _text(_pos)
            If c = "("c Then
                _pos += 1
                Dim value As Object = ParseSum()
                SkipSpace()
                If PeekChar() <> ")"c Then Throw New FormatException("括号不匹配")
                _pos += 1
                Return value
            ElseIf c >= "0"c AndAlso c <= "9"c Then
                ' The match cannot fail since c is a digit; it takes one optional fraction, so
                ' "1.5.2" stops at "1.5" and ExpectEnd then reports the '.'.
                Dim m As Match = reNumber.Match(_text, _pos)
                Dim number As Double
                If Not Double.TryParse(m.Value, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, number) Then Throw New FormatException("数值超出范围：" & m.Value)
                _pos += m.Length
                Return number
            ElseIf c = "'"c Then
                Dim text As New System.Text.StringBuilder
                _pos += 1
                Do
                    If _pos >= _text.Length Then Throw New FormatException("字符串缺少结束引号")
                    If _text(_pos) = "'"c Then
                        ' Two quotes in a row stand for one quote in the string, so "'it''s'"
                        ' yields it's.
                        If _pos + 1 < _text.Length AndAlso _text(_pos + 1) = "'"c Then
                            text.Append("'"c)
                            _pos += 2
                        Else
                            _pos += 1
                            Return text.ToString
                        End If
                    Else
                        text.Append(_text(_pos))
                        _pos += 1
                    End If
                Loop
            ElseIf "+-*/)".IndexOf(c) >= 0 Then
                Throw New FormatException("运算符组合不合法：" & c)
            Else
                Throw New FormatException("存在未定义的符号：" & c)
            End If
        End Function

        Private Sub ExpectEnd()
            SkipSpace()
            If _pos >= _text.Length Then Return
            Dim c As Char = _text(_pos)
            If c = ")"c Then Throw New FormatException("括号不匹配")
            ' A value right after a complete expression, as in "2 3", means an operator is
            ' missing.
            If c = "("c OrElse (c >= "0"c AndAlso c <= "9"c) OrElse c = "'"c Then Throw New FormatException("缺少运算符")
            Throw New FormatException("存在未定义的符号：" & c)
        End Sub

        Private Function TryKeyword(ByVal keyword As String) As Boolean
            SkipSpace()
            If String.Compare(_text, _pos, keyword, 0, keyword.Length, StringComparison.OrdinalIgnoreCase) <> 0 Then Return False
            Dim nextPos As Integer = _pos + keyword.Length
            ' The letter-or-digit check keeps a word such as "ORDER" from being read as OR plus
            ' "DER".
            If nextPos < _text.Length AndAlso Char.IsLetterOrDigit(_text(nextPos)) Then Return False
            _pos = nextPos
            Return True
        End Function

        Private Shared Function ToNumber(ByVal value As Object) As Double
            If TypeOf value Is Double Then Return CDbl(value)
            Throw New FormatException("字符串不能参与算术运算")
        End Function

        Private Function PeekChar() As Char
            If _pos < _text.Length Then Return _text(_pos)
            Return ChrW(0)
        End Function

        Private Sub SkipSpace()
            Do While _pos < _text.Length AndAlso Char.IsWhiteSpace(_text(_pos))
                _pos += 1
            Loop
        End Sub
    End Class
End Module
