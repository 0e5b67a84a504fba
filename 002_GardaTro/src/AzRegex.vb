Imports System.Text.RegularExpressions

''' <summary>
''' 通用正则表达式，各式以命名组取值
''' </summary>
Public Module AzRegex
    ''' <summary>清单定额库标识，如"福建(2017)"：A为省份，B为年份</summary>
    Public ReadOnly ReBillQuota As New Regex("^(?<A>[^()]+)\((?<B>\d{4})\)$")
    ''' <summary>配管规格，如"PVC16"、"JDG25"：A为材质，B为公称直径</summary>
    Public ReadOnly ReWiringPipe As New Regex("^(?<A>[A-Za-z]+)(?<B>\d+)$")
    ''' <summary>通信电缆"对数*2*线径"(如"50*2*0.5")或同轴电缆"阻抗-规格"(如"75-5")，按1芯、截面0计</summary>
    Public ReadOnly ReCableModel1 As New Regex("^(?:(?<A>\d+)\*(?<B>\d+)\*(?<C>\d+(?:\.\d+)?)|(?<A>\d+)-(?<C>\d+(?:\.\d+)?))$")
    ''' <summary>两种芯线的电缆截面，如"3*50+2*25"：A、C为芯数，B、D为截面面积</summary>
    Public ReadOnly ReTwoWiringModel1 As New Regex("^(?<A>\d+)\*(?<B>\d+(?:\.\d+)?)\+(?<C>\d+)\*(?<D>\d+(?:\.\d+)?)$")
    ''' <summary>一种芯线的电缆截面，如"3*50"、"4*2.5"：A为芯数，B为截面面积</summary>
    Public ReadOnly ReSingleWiringModel1 As New Regex("^(?<A>\d+)\*(?<B>\d+(?:\.\d+)?)$")
    ''' <summary>整数范围，如"15＜D≤25"、"0＜D(b)≤4000"：A为下限，B为符号，C为上限</summary>
    Public ReadOnly ReIntValueRange As New Regex("^(?<A>\d+)＜(?<B>[^＜≤]+)≤(?<C>\d+)$")
    ''' <summary>数值范围，如"0＜b≤1200"、"320＜D(b)≤+∞"、"0＜ζ≤+∞"：A为下限，B为符号，C为上限(可为"+∞")</summary>
    Public ReadOnly ReValueRange As New Regex("^(?<A>\d+(?:\.\d+)?)＜(?<B>[^＜≤]+)≤(?<C>\d+(?:\.\d+)?|\+∞)$")
    ''' <summary>小数范围，如"0＜δ≤10"、"0.5＜δ≤1.2"：A为下限，B为符号，C为上限</summary>
    Public ReadOnly ReDblValueRange As New Regex("^(?<A>\d+(?:\.\d+)?)＜(?<B>[^＜≤]+)≤(?<C>\d+(?:\.\d+)?)$")
End Module
