' Maps a base unit to the factors for its alternative units and returns 1 for any unit it does not
' know. Because the structure holds a dictionary reference, copies share one dictionary, so units
' added through a copy reach every copy.
Namespace AzData
    Public Structure UnitConvertData
        Private _baseUnit As String, _convertUnitItem As Dictionary(Of String, Double)

        Public ReadOnly Property BaseUnit As String
            Get
                Return _baseUnit
            End Get
        End Property

        Public ReadOnly Property ConvertUnitItem As Dictionary(Of String, Double)
            Get
                Return _convertUnitItem
            End Get
        End Property

        Public Sub New(baseUnit As String)
            _baseUnit = baseUnit
            _convertUnitItem = New Dictionary(Of String, Double)
        End Sub

        Public Sub AddConvertUnit(convertUnit As String, convertFactor As Double)
            ' Dictionary.Add throws when the unit name is already present.
            _convertUnitItem.Add(convertUnit, convertFactor)
        End Sub

        Public Function GetConverFactor(convertUnit As String) As Double
            If _convertUnitItem.ContainsKey(convertUnit) Then
                Return _convertUnitItem(convertUnit)
            End If

            Return 1
        End Function
    End Structure
End Namespace
