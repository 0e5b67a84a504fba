Imports System.Xml
Imports GardaTro
Imports GardaTro.AzData
Imports GardaTro.AzData.CalcParameter
Imports GardaTro.AzEnum
Imports Xunit

''' <summary>
''' Tests of the calculation parameters that a single project reads, both from the shipped settings
''' and from an edited parameter document.
''' </summary>
Public Class CalculationParameterTests
    <Fact>
    Public Sub ShippedParametersGiveAHangerQuantityAndAnInsulationThickness()
        Using host As New Host()
            Dim parameters As CalculateParamData = host.AddSingleProject("一号楼").CalcParamManager
            Dim pipe As Dictionary(Of String, String) = host.Component(AzComponentType.管道, AzCptPropertyName.Diameter, "50", AzCptPropertyName.SystemType, "给水")

            Dim formula As String = Nothing
            ' For 10 of a DN50 water-supply pipe the hanger quantity is 10 × 0.42 = 4.2, compared
            ' to 9 decimal places; the formula text comes back through the ByRef argument.
            Assert.Equal(4.2, parameters.CalcConduitHanger(10, pipe, formula), 9)
            Assert.Equal("10【长】*0.42", formula)

            ' Ranges are open below and closed above: 50 is in 0–50, 51 in 50–150.
            Assert.Equal({20.0, 25.0}, {50, 51}.Select(Function(dn) parameters.ConduitInsulateThickness.GetThickness(AzSystemType.给水, dn)))
        End Using
    End Sub

    <Fact>
    Public Sub AnInsulationRangeFromTwoHundredUpLoadsAsWritten()
        Using host As New Host()
            Dim file As XmlDocument = Host.Shipped("CalculateParameter.xml")
            ' The new row covers DN above 200 up to 300 with a thickness of 40, and is appended
            ' after the shipped rows of 给水.
            Dim row As XmlElement = file.CreateElement("Thickness")
            row.SetAttribute("StartSize", "200")
            row.SetAttribute("EndSize", "300")
            row.SetAttribute("Value", "40")
            file.SelectSingleNode("/计算参数/通用/管道保温厚度/给水").AppendChild(row)
            ' A conduit diameter list emptied of its rows loads as an empty list.
            Dim diameters As XmlNode = file.SelectSingleNode("/计算参数/通用/管道管径")
            ' Removes the first child until none is left, so no diameter row stays.
            While diameters.HasChildNodes
                diameters.RemoveChild(diameters.FirstChild)
            End While
            Dim parameters As CalculateParamData = host.AddSingleProject("一号楼", file).CalcParamManager
            Dim thickness As ConduitInsulateThicknessModelA = parameters.ConduitInsulateThickness

            ' 180 lies between the shipped 50–150 and the added 200–300.
            Assert.Equal({0.0, 40.0}, {180, 250}.Select(Function(dn) thickness.GetThickness(AzSystemType.给水, dn)))
            ' With no diameter rows, DN50 gives -1 instead of a diameter.
            Assert.Equal(-1.0, parameters.ConduitDiameter.GetOutsideDiameter(50))
        End Using
    End Sub
End Class
