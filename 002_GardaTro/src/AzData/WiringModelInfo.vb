' Plain holder for a wiring model's material, wiring count (a Byte, so 0 to 255) and cross-section
' area, all settable after construction.
Namespace AzData
    Public Class WiringModelInfo
        Public Property Material As String
        Public Property WiringCout As Byte
        Public Property CrossSectionArea As Double

        Public Sub New(material As String, wiringCount As Byte, crossSectionArea As Double)
            Me.Material = material
            WiringCout = wiringCount
            Me.CrossSectionArea = crossSectionArea
        End Sub
    End Class
End Namespace
