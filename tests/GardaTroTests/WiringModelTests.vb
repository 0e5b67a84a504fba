Imports GardaTro.Electrical
Imports Xunit

Public Class WiringModelTests
    <Fact>
    Public Sub WiringModelIsSplitIntoMaterialAndSize()
        Dim circuit As New ElectricCircuitData(1, 1001, "W1")

        ' The model is split at its hyphen: the material is the part before it, and the size is
        ' everything after it, including the '+' and '*' parts.
        circuit.WiringModel1 = "YJV-3*50+2*25"
        Assert.Equal("YJV", circuit.WiringMaterial1)
        Assert.Equal("3*50+2*25", circuit.WiringSize1)

        ' Lower-case input is upper-cased, and the model read back is rebuilt from the parts as
        ' "BV-2.5".
        circuit.WiringModel1 = "bv-2.5"
        Assert.Equal("BV", circuit.WiringMaterial1)
        Assert.Equal("2.5", circuit.WiringSize1)
        Assert.Equal("BV-2.5", circuit.WiringModel1)
    End Sub
End Class
