Imports GardaTro
Imports GardaTro.AzData
Imports GardaTro.AzEnum
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class QuantityFormulaTests
    <Fact>
    Public Sub ComponentFormulasAreComputedMergedAndBadOnesRefused()
        Dim labelled As New SingleCptQuantity("g1", 1, 1, 100)
        labelled.Formula = "(1.2+3.4)*2【长】"
        ' The bracketed label is not part of the arithmetic: (1.2+3.4)*2 = 9.2, compared to 9
        ' decimal places to absorb floating-point error.
        Assert.Equal(9.2, labelled.Quantity, 9)

        labelled.Formula = "2.5*/3"
        ' A malformed formula is refused, and the previous formula and quantity stay as they were.
        Assert.Equal("(1.2+3.4)*2【长】", labelled.Formula)
        Assert.Equal(9.2, labelled.Quantity, 9)

        Dim row As New PhysicalQuantityData(Nothing, New SimpleSystemData(1, 0, "照明", 1), Nothing)
        row.AddQuantity(labelled)
        For Each id As String In {"g2", "g3"}
            Dim plain As New SingleCptQuantity(id, 1, 1, 100)
            plain.Formula = "2.5"
            row.AddQuantity(plain)
        Next
        row.RefreshData(2)
        ' The two identical plain formulas merge into "2.5*2" and are appended to the labelled one
        ' with '+'. The subtotal is 9.2 + 5 = 14.2.
        Assert.Equal("(1.2+3.4)*2【长】+2.5*2", row.Formula)
        Assert.Equal(14.2, row.Subtotal, 9)

        ' Each 1E308 is accepted on its own, but their merged sum overflows: the row shows the
        ' evaluator's message and keeps its formula and subtotal.
        For Each id As String In {"g4", "g5"}
            Dim huge As New SingleCptQuantity(id, 1, 1, 100)
            ' "1" followed by 308 zeros is 1E308, just under Double's maximum of about 1.797E308.
            ' Their sum, 2E308, exceeds it.
            huge.Formula = "1" & New String("0"c, 308)
            row.AddQuantity(huge)
        Next
        Using closer As New ModalCloser()
            row.RefreshData(2)
            ' Exactly one message box is shown, and the closer dismisses it.
            Assert.Equal(1, closer.Closed)
        End Using
        Assert.Equal("(1.2+3.4)*2【长】+2.5*2", row.Formula)
        Assert.Equal(14.2, row.Subtotal, 9)
    End Sub

    <Fact>
    Public Sub AComponentGivenAnEmptyOrUnreadableFormulaLeavesItsKindProjectRefreshable()
        Using host As New Host()
            Dim kind As KindProjectData = host.AddElectrical(host.AddSingleProject("一号楼"))
            For Each formula As String In {"", "3+*2"}
                Dim pipe As SingleCptQuantity = kind.AddQuantity("E5", 1, 1, host.Component(AzComponentType.配管, AzCptPropertyName.ComponentName, "SC32(明配)"), formula, 1)
                ' An empty formula and an unreadable one are both stored as empty, and the refresh
                ' after each must not throw.
                Assert.Equal("", pipe.Formula)
                kind.RefreshData(AzReportDataRefreshType.AllData)
            Next
        End Using
    End Sub
End Class
