' Defines the row types of the duct and fan wall thickness tables. Each row keeps a size range
' from an exclusive start in whole millimetres to an inclusive end held as text, either a positive
' integer or "+∞". AirDuctThicknessDataA1, A3 and A4 hold several thickness columns as strings,
' where an empty string means no value and any other value must be a number above 0.
' AirDuctThicknessDataB1 holds one numeric thickness with a system category, and
' AirDuctThicknessDataA2 extends it with a cross-section. Setters reject bad input with a message
' box and keep the old value, and each row's CompareTo sorts by start size, with cross-section as
' the first key for A2 and A4.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports GardaTro.AzData
Namespace HVAC
    ''' <summary>
    ''' 风管及风机厚度
    ''' </summary>
    <Serializable()>
    Friend Class AirDuctThicknessDataA1
        Implements IComparable(Of AirDuctThicknessDataA1)
        ''' <summary>
        ''' The start is exclusive and the end inclusive, as SizeRange displays them.
        ''' </summary>
        Private _startSize As UShort, _endSize As String
        ''' <summary>
        ''' Thickness columns start empty, meaning no value for this size range; the setters keep
        ''' each one either empty or a positive number in text form.
        ''' </summary>
        Private _dustValue As String = ""
        Private _circleValue As String = ""
        Private _recHightPressure As String = ""
        Private _recMiddleOrLowerPressure As String = ""
        Public Sub New()
            _startSize = 0
            _endSize = "+∞"
        End Sub
        ''' <summary>
        ''' Hidden from property grids, where the range is edited through SizeRange instead.
        ''' </summary>
        <Browsable(False), DisplayName("起始尺寸(mm)")> Friend Property startSize As UShort
            Get
                Return _startSize
            End Get
            Set(value As UShort)
                _startSize = value
            End Set
        End Property
        <DisplayName("终止尺寸(mm)"), Browsable(False)> Friend Property EndSize As String
            Get
                Return _endSize
            End Get
            Set(value As String)
                value = value.Trim
                ' Accepts a positive integer without a leading zero, or "+∞"; for example, "1250"
                ' is stored, while "0" and "12.5" are refused.
                If System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*$") OrElse
                    value = "+∞" Then
                    _endSize = value
                Else
                    MessageBox.Show("终止尺寸输入值不合法。", "提示")
                End If
            End Set
        End Property
        <DisplayName("风管直径D或长边尺寸b(mm)")> Public Property SizeRange As String
            Get
                ' Displays, for example, start 320 and end 630 as "320＜D(b)≤630".
                Return _startSize & "＜D(b)≤" & _endSize
            End Get
            Set(value As String)
                ' Group A of AzRegex.ReValueRange gives the start and group C the end. Input that
                ' does not match is dropped without a message, and the start-before-end check runs
                ' only when C is numeric.
                Dim m = AzRegex.ReValueRange.Match(value.Trim)
                If m.Success Then
                    If IsNumeric(m.Groups("C").Value) AndAlso CUShort(m.Groups("A").Value) >=
                        CInt(m.Groups("C").Value) Then

                        MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                    Else
                        _startSize = CUShort(m.Groups("A").Value)
                        _endSize = m.Groups("C").Value
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' D大于400mm(圆形风管)
        ''' </summary>
        Public Property CircleValue As String
            Get
                Return _circleValue
            End Get
            Set(value As String)
                ' IsValueEffective trims value by reference, so the trimmed text is what gets
                ' stored.
                If IsValueEffective(value) Then
                    _circleValue = value
                Else
                    MessageBox.Show("输入的值无效。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' 高压(矩形)
        ''' </summary>
        Public Property RecHightPressure As String
            Get
                Return _recHightPressure
            End Get
            Set(value As String)
                If IsValueEffective(value) Then
                    _recHightPressure = value
                Else
                    MessageBox.Show("输入的值无效。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' 中低压(矩形)
        ''' </summary>
        Public Property RecMiddleOrLowerPressure As String
            Get
                Return _recMiddleOrLowerPressure
            End Get
            Set(value As String)
                If IsValueEffective(value) Then
                    _recMiddleOrLowerPressure = value
                Else
                    MessageBox.Show("输入的值无效。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' 除尘风管
        ''' </summary>
        Public Property DustValue As String
            Get
                Return _dustValue
            End Get
            Set(value As String)
                If IsValueEffective(value) Then
                    _dustValue = value
                Else
                    MessageBox.Show("输入的值无效。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Orders rows by start size only, so rows with equal starts compare as equal.
        ''' </summary>
        Private Function CompareTo(other As AirDuctThicknessDataA1) As Integer Implements IComparable(Of AirDuctThicknessDataA1).CompareTo
            Return startSize.CompareTo(other.startSize)
        End Function
        ''' <summary>
        ''' Returns True for an empty string or a number above 0, and trims the caller's variable in
        ''' place. For example, " 0.6 " becomes "0.6" and passes and "" passes, while "0", "-1" and
        ''' "abc" fail.
        ''' </summary>
        Private Function IsValueEffective(ByRef value As String) As Boolean
            value = value.Trim
            If value.Length = 0 Then Return True
            If IsNumeric(value) Then
                Dim v = CDbl(value)
                If v <= 0 Then
                    Return False
                End If
            Else
                Return False
            End If
            Return True
        End Function
    End Class
    ''' <summary>
    ''' Thickness row with a cross-section, built on AirDuctThicknessDataB1 and sharing its
    ''' protected size range, category and thickness fields.
    ''' </summary>
    <Serializable()>
    Friend Class AirDuctThicknessDataA2
        Inherits AirDuctThicknessDataB1
        Implements IComparable(Of AirDuctThicknessDataA2)
        ''' <summary>
        ''' Defaults to rectangular. The string constructor maps its input only to rectangular or
        ''' circular.
        ''' </summary>
        Private _crossSection As AzEnum.AirDuctCrossSectionType = AzEnum.AirDuctCrossSectionType.矩形
        Public Sub New()
            ' The base constructor runs first and sets the range to 0 to +∞ and the category to
            ' "高压、中压、低压"; this line then replaces that default category.
            _category = "中压、低压"
        End Sub
        Public Sub New(startSize As UShort, endSize As String, crossSection As String,
                       category As String, thickness As Double)
            _startSize = startSize
            _endSize = endSize
            ' Any text other than exactly "矩形", including an empty string, maps to circular.
            If crossSection = "矩形" Then
                _crossSection = AzEnum.AirDuctCrossSectionType.矩形
            Else
                _crossSection = AzEnum.AirDuctCrossSectionType.圆形
            End If
            _category = category
            ' The fields are assigned directly, so the Categroy and Thickness setter checks (not
            ' empty, above 0) do not apply here.
            _thickness = thickness
        End Sub
        <DisplayName("截面")> Public Property CrossSection As AzEnum.AirDuctCrossSectionType
            Get
                Return _crossSection
            End Get
            Set(value As AzEnum.AirDuctCrossSectionType)
                _crossSection = value
            End Set
        End Property
        ''' <summary>
        ''' Sorts by cross-section in the enum's underlying-value order, then by start size. The
        ''' default comparer over a list of AirDuctThicknessDataA2 uses this method; over a list
        ''' typed as AirDuctThicknessDataB1, the base comparison by start size alone applies.
        ''' </summary>
        Private Function CompareTo(other As AirDuctThicknessDataA2) As Integer Implements IComparable(Of AirDuctThicknessDataA2).CompareTo
            Dim result As Integer
            result = _crossSection.CompareTo(other._crossSection)
            If result = 0 Then result = _startSize.CompareTo(other._startSize)

            Return result
        End Function
    End Class
    ''' <summary>
    ''' Follows the same size range and column rules as AirDuctThicknessDataA1, but with five
    ''' thickness columns instead of four.
    ''' </summary>
    <Serializable()>
    Public Class AirDuctThicknessDataA3
        Implements IComparable(Of AirDuctThicknessDataA3)
        Private _startSize As UShort, _endSize As String
        Private _dustValue As String = ""
        ''' <summary>
        ''' All five columns start empty, which IsValueEffective accepts as "no value".
        ''' </summary>
        Private _hightPressure As String = ""
        Private _lowerPressureValue As String = ""
        Private _recMiddlePressure As String = ""
        Private _circleMiddlePressure As String = ""
        Public Sub New()
            _startSize = 0
            _endSize = "+∞"
        End Sub
        <Browsable(False), DisplayName("起始尺寸(mm)")> Friend Property startSize As UShort
            Get
                Return _startSize
            End Get
            Set(value As UShort)
                _startSize = value
            End Set
        End Property
        ''' <summary>
        ''' Same end-size rule as the other row types: a positive integer without a leading zero, or
        ''' "+∞".
        ''' </summary>
        <DisplayName("终止尺寸(mm)"), Browsable(False)> Friend Property EndSize As String
            Get
                Return _endSize
            End Get
            Set(value As String)
                value = value.Trim
                If System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*$") OrElse
                    value = "+∞" Then
                    _endSize = value
                Else
                    MessageBox.Show("终止尺寸输入值不合法。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Uses the same parsing and order check as the other SizeRange setters; for example, start
        ''' 500 with end 400 shows a message and changes nothing.
        ''' </summary>
        <DisplayName("风管直径D或长边尺寸b(mm)")> Public Property SizeRange As String
            Get
                Return _startSize & "＜D(b)≤" & _endSize
            End Get
            Set(value As String)
                Dim m = AzRegex.ReValueRange.Match(value.Trim)
                If m.Success Then
                    If IsNumeric(m.Groups("C").Value) AndAlso CUShort(m.Groups("A").Value) >=
                        CInt(m.Groups("C").Value) Then

                        MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                    Else
                        _startSize = CUShort(m.Groups("A").Value)
                        _endSize = m.Groups("C").Value
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' 微、低压(D大于400mm圆形风管)
        ''' </summary>
        Public Property LowerPressureValue As String
            Get
                Return _lowerPressureValue
            End Get
            Set(value As String)
                ' Empty text clears the column; zero, negative or non-numeric text is refused and
                ' the old value stays.
                If IsValueEffective(value) Then
                    _lowerPressureValue = value
                Else
                    MessageBox.Show("输入的值无效。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' D大于320mm(圆形风管)
        ''' </summary>
        Public Property CircleMiddlePressure As String
            Get
                Return _circleMiddlePressure
            End Get
            Set(value As String)
                If IsValueEffective(value) Then
                    _circleMiddlePressure = value
                Else
                    MessageBox.Show("输入的值无效。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' 矩形风管(中压)
        ''' </summary>
        Public Property RecMiddlePressure As String
            Get
                Return _recMiddlePressure
            End Get
            Set(value As String)
                ' The stored string is the trimmed form left by IsValueEffective, so " 1.2" is
                ' saved as "1.2".
                If IsValueEffective(value) Then
                    _recMiddlePressure = value
                Else
                    MessageBox.Show("输入的值无效。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' 矩形风管(高压)
        ''' </summary>
        Public Property HightPressure As String
            Get
                Return _hightPressure
            End Get
            Set(value As String)
                If IsValueEffective(value) Then
                    _hightPressure = value
                Else
                    MessageBox.Show("输入的值无效。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' 除尘风管
        ''' </summary>
        Public Property DustValue As String
            Get
                Return _dustValue
            End Get
            Set(value As String)
                If IsValueEffective(value) Then
                    _dustValue = value
                Else
                    MessageBox.Show("输入的值无效。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Start size is the only sort key, so the order of rows with equal starts is left to the
        ''' sort.
        ''' </summary>
        Private Function CompareTo(other As AirDuctThicknessDataA3) As Integer Implements IComparable(Of AirDuctThicknessDataA3).CompareTo
            Return _startSize.CompareTo(other._startSize)
        End Function
        ''' <summary>
        ''' Same rule as in AirDuctThicknessDataA1: empty text or a number above 0 passes, and value
        ''' is trimmed in place.
        ''' </summary>
        Private Function IsValueEffective(ByRef value As String) As Boolean
            value = value.Trim
            If value.Length = 0 Then Return True
            If IsNumeric(value) Then
                Dim v = CDbl(value)
                If v <= 0 Then
                    Return False
                End If
            Else
                Return False
            End If
            Return True
        End Function
    End Class
    ''' <summary>
    ''' Thickness row keyed by cross-section and size range, with one column for micro and low
    ''' pressure and one for medium pressure.
    ''' </summary>
    <Serializable()>
    Public Class AirDuctThicknessDataA4
        Implements IComparable(Of AirDuctThicknessDataA4)
        Private _startSize As UShort, _endSize As String
        Private _middlePressure As String = ""
        Private _unMiddlePressure As String = ""
        Private _crossSection As AzEnum.AirDuctCrossSectionType = AzEnum.AirDuctCrossSectionType.矩形
        Public Sub New()
            _startSize = 0
            _endSize = "+∞"
        End Sub
        ''' <summary>
        ''' The values are stored without the checks that the UnMiddlePressure and MiddlePressure
        ''' setters apply.
        ''' </summary>
        Public Sub New(startSize As UShort, endSize As String, crossSection As AzEnum.AirDuctCrossSectionType, unMiddlePressure As String, middlePressure As String)
            _startSize = startSize
            _endSize = endSize
            _crossSection = crossSection
            _middlePressure = middlePressure
            _unMiddlePressure = unMiddlePressure
        End Sub

        <DisplayName("起始尺寸(mm)"), Browsable(False)> Friend Property startSize As UShort
            Get
                Return _startSize
            End Get
            Set(value As UShort)
                _startSize = value
            End Set
        End Property
        ''' <summary>
        ''' Changes only the end; it does not compare the new end with startSize, unlike SizeRange.
        ''' </summary>
        <DisplayName("终止尺寸(mm)"), Browsable(False)> Friend Property EndSize As String
            Get
                Return _endSize
            End Get
            Set(value As String)
                value = value.Trim
                If System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*$") OrElse
                    value = "+∞" Then
                    _endSize = value
                Else
                    MessageBox.Show("终止尺寸输入值不合法。", "提示")
                End If
            End Set
        End Property
        <DisplayName("风管直径D或长边尺寸b(mm)")> Public Property SizeRange As String
            Get
                Return _startSize & "＜D(b)≤" & _endSize
            End Get
            Set(value As String)
                ' A start of 0 with end "+∞" passes, since the order check is skipped when C is
                ' not numeric.
                Dim m = AzRegex.ReValueRange.Match(value.Trim)
                If m.Success Then
                    If IsNumeric(m.Groups("C").Value) AndAlso CUShort(m.Groups("A").Value) >=
                        CInt(m.Groups("C").Value) Then

                        MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                    Else
                        _startSize = CUShort(m.Groups("A").Value)
                        _endSize = m.Groups("C").Value
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Part of the sort key, so changing it moves the row when the list is next sorted.
        ''' </summary>
        <DisplayName("截面")> Public Property CrossSection As AzEnum.AirDuctCrossSectionType
            Get
                Return _crossSection
            End Get
            Set(value As AzEnum.AirDuctCrossSectionType)
                _crossSection = value
            End Set
        End Property
        <DisplayName("微压、低压")> Public Property UnMiddlePressure As String
            Get
                Return _unMiddlePressure
            End Get
            Set(value As String)
                ' Validated inline: empty text clears the column, and a number above 0 is stored
                ' as trimmed text, for example " 1.0 " becomes "1.0". Input such as "0" or "n/a"
                ' is refused.
                value = value.Trim
                If value.Length = 0 Then
                    _unMiddlePressure = ""
                ElseIf IsNumeric(value) AndAlso CDbl(value) > 0 Then
                    _unMiddlePressure = value
                Else
                    MessageBox.Show("风管厚度值输入不合法。", "提示")
                End If
            End Set
        End Property
        <DisplayName("中压")> Public Property MiddlePressure As String
            Get
                Return _middlePressure
            End Get
            Set(value As String)
                ' Same rule as UnMiddlePressure: empty, or a positive number in text form.
                value = value.Trim
                If value.Length = 0 Then
                    _middlePressure = ""
                ElseIf IsNumeric(value) AndAlso CDbl(value) > 0 Then
                    _middlePressure = value
                Else
                    MessageBox.Show("风管厚度值输入不合法。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Sorts by cross-section first, then by start size, so all rows of one cross-section sit
        ''' together in ascending size order.
        ''' </summary>
        Private Function CompareTo(other As AirDuctThicknessDataA4) As Integer Implements IComparable(Of AirDuctThicknessDataA4).CompareTo
            Dim result As Integer
            result = _crossSection.CompareTo(other._crossSection)
            If result = 0 Then result = _startSize.CompareTo(other._startSize)

            Return result
        End Function
    End Class
    ''' <summary>
    ''' Thickness row with a single numeric thickness per size range and system category. Its fields
    ''' are Protected so AirDuctThicknessDataA2 can set them.
    ''' </summary>
    <Serializable()>
    Friend Class AirDuctThicknessDataB1
        Implements IComparable(Of AirDuctThicknessDataB1)
        Protected _endSize As String, _startSize As UShort
        Protected _category As String = ""
        ''' <summary>
        ''' Stays 0 after the parameterless constructor until the Thickness setter stores a positive
        ''' value.
        ''' </summary>
        Protected _thickness As Double
        Public Sub New()
            _startSize = 0
            _endSize = "+∞"
            ' Category used when none is supplied; AirDuctThicknessDataA2 replaces it in its own
            ' constructor.
            _category = "高压、中压、低压"
        End Sub
        Public Sub New(startSize As UShort, endSize As String,
                       category As String, thickness As Double)
            ' The parameterized constructor stores all four values without the setter checks.
            _startSize = startSize
            _endSize = endSize
            _category = category
            _thickness = thickness
        End Sub
        <DisplayName("起始尺寸(mm)"), Browsable(False)> Friend Property startSize As UShort
            Get
                Return _startSize
            End Get
            Set(value As UShort)
                _startSize = value
            End Set
        End Property
        <DisplayName("终止尺寸(mm)"), Browsable(False)> Friend Property EndSize As String
            Get
                Return _endSize
            End Get
            Set(value As String)
                value = value.Trim
                ' Accepts a positive integer without a leading zero, or "+∞"; anything else keeps
                ' the old end and shows a message.
                If System.Text.RegularExpressions.Regex.IsMatch(value, "^[1-9]\d*$") OrElse
                    value = "+∞" Then
                    _endSize = value
                Else
                    MessageBox.Show("终止尺寸输入值不合法。", "提示")
                End If
            End Set
        End Property
        <DisplayName("风管直径D或长边尺寸b(mm)")> Public Property SizeRange As String
            Get
                Return _startSize & "＜D(b)≤" & _endSize
            End Get
            Set(value As String)
                ' Parses group A as the start and group C as the end. A start above 65535 makes
                ' CUShort throw instead of showing the message.
                Dim m = AzRegex.ReValueRange.Match(value.Trim)
                If m.Success Then
                    If IsNumeric(m.Groups("C").Value) AndAlso CUShort(m.Groups("A").Value) >=
                        CInt(m.Groups("C").Value) Then

                        MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                    Else
                        _startSize = CUShort(m.Groups("A").Value)
                        _endSize = m.Groups("C").Value
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Text that is blank after trimming is refused, so a category set through this property is
        ''' never empty.
        ''' </summary>
        <Browsable(False), DisplayName("系统类别")> Public Property Categroy As String
            Get
                Return _category
            End Get
            Set(value As String)
                value = value.Trim
                If value.Length = 0 Then
                    MessageBox.Show("风管系统类别不能为空。", "提示")
                Else
                    _category = value
                End If
            End Set
        End Property
        <DisplayName("厚度(mm)")> Public Property Thickness As Double
            Get
                Return _thickness
            End Get
            Set(value As Double)
                ' Zero or a negative thickness is refused; entering 0 keeps the previous value.
                If value > 0 Then
                    _thickness = value
                Else
                    MessageBox.Show("风管厚度值须大于0。", "提示")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Compares start size only; category and thickness do not affect the order.
        ''' </summary>
        Private Function CompareTo(other As AirDuctThicknessDataB1) As Integer Implements IComparable(Of AirDuctThicknessDataB1).CompareTo
            Return _startSize.CompareTo(other._startSize)
        End Function
    End Class

End Namespace
