Imports System.Xml
Imports GardaTro.AzData.CalcParameter
Imports GardaTro.HVAC
Imports Xunit

Public Class ParameterTests
    ''' <summary>
    ''' Builds a one-row type-A model from inline XML with four symbols. AB shares its first letter
    ''' with A, and δ is not an ASCII letter. Loading must report success.
    ''' </summary>
    Private Shared Function LoadBridgeHanger() As BridgeHangerDataA
        Dim doc As New XmlDocument
        doc.LoadXml("<桥架支架 参数类型=""A""><Hanger SizeType=""b"" StartSize=""200"" EndSize=""400"" Formula=""L*2"" HangerType=""A"">" &
                    "<Symbol Name=""L"" Description=""桥架长度(m)"" Factor=""1""/><Symbol Name=""A"" Description=""宽度(mm)"" Factor=""0.001""/>" &
                    "<Symbol Name=""AB"" Description=""吊杆长度(m)"" Factor=""1""/><Symbol Name=""δ"" Description=""壁厚(mm)"" Factor=""0.001""/>" &
                    "</Hanger></桥架支架>")
        Dim model As New BridgeHangerModelA
        Assert.True(model.InitByXmlNode(doc.DocumentElement))
        Return CType(model.Items(0), BridgeHangerDataA)
    End Function

    <Fact>
    Public Sub HangerFormulaIsValidatedAgainstItsSymbols()
        Dim row As BridgeHangerDataA = LoadBridgeHanger()

        ' Upper-casing turns δ into Δ; the symbols still match, and AB is not read as A and B.
        row.Formula = "l*(ab+2*a)/(1+δ)"
        ' Matching works symbol by symbol, so AB stays one symbol and the lower-case δ matches its
        ' upper-case form.
        Assert.Equal("L*(AB+2*A)/(1+Δ)", row.Formula)

        ' The bad formulas are an undeclared symbol, an operator followed directly by a minus, and
        ' an unclosed parenthesis.
        For Each bad As String In {"L*C", "L*-A", "(L+A"}
            Using closer As New ModalCloser()
                row.Formula = bad
                ' Each rejection shows exactly one box, which the closer counts. The formula then
                ' keeps its last good value.
                Assert.Equal(1, closer.Closed)
            End Using
            Assert.Equal("L*(AB+2*A)/(1+Δ)", row.Formula)
        Next
    End Sub

    <Fact>
    Public Sub SizeRangeSettersReadBothBounds()
        Dim bridge As BridgeHangerDataA = LoadBridgeHanger()
        ' The full-width ＜ and ≤ separate the two bounds, so "0＜b≤1200" gives 0 and 1200.
        bridge.SizeRange = "0＜b≤1200"
        Assert.Equal(0US, bridge.StartSize)
        Assert.Equal(1200US, bridge.EndSize)

        Dim duct As New AirDuctThicknessDataB2(100, "200", "", "")
        ' An air-duct row keeps its end bound as text, so "+∞" survives while the start is read as
        ' the number 320.
        duct.SizeRange = "320＜D(b)≤+∞"
        Assert.Equal(320US, duct.startSize)
        Assert.Equal("+∞", duct.EndSize)
    End Sub
End Class
