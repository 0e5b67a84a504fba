' Loads engineering-system, component and unit-conversion settings from an XML configuration
' document and keeps them in lookup tables keyed by system type, component type or base unit.
' InitByXmlDoc walks four sections in order. It builds value structures and passes them to the Add
' methods, which reject a key that is already present and otherwise append to an ordered list and
' a dictionary together. Components are registered before their properties are read.
' AzComponentConfigData is a structure holding a reference to its property list, so properties
' added through any copy show up in the copy kept by the manager. The Get methods return a default
' structure when a key is missing.
Imports System.Collections.ObjectModel
Imports System.Xml

Namespace AzData
    ''' <summary>
    ''' Immutable record of one system's code, speciality and system type; the constructor takes
    ''' speciality before system type, which differs from the field order.
    ''' </summary>
    Public Structure AzSystemConfigData
        Private _abbreviateName As String, _systemType As AzEnum.AzSystemType, _specialityType As AzEnum.AzSpecialityType

        Public ReadOnly Property AbbreviateName As String
            Get
                Return _abbreviateName
            End Get
        End Property

        Public ReadOnly Property SystemType As AzEnum.AzSystemType
            Get
                Return _systemType
            End Get
        End Property

        Public ReadOnly Property SpecialityType As AzEnum.AzSpecialityType
            Get
                Return _specialityType
            End Get
        End Property

        Public Sub New(abbreviateName As String, specialityType As AzEnum.AzSpecialityType, systemType As AzEnum.AzSystemType)
            _abbreviateName = abbreviateName
            _specialityType = specialityType
            _systemType = systemType
        End Sub
    End Structure

    ''' <summary>
    ''' Immutable name/value pair for one component property with two flags; only code inside the
    ''' assembly can create one, and in this file that happens through AddPropertyData.
    ''' </summary>
    Public Structure AzComponentPropertyConfigData
        Private _isNumerical As Boolean, _isCharacter As Boolean, _propertyName As String, _propertyValue As String

        Public ReadOnly Property IsNumerical As Boolean
            Get
                Return _isNumerical
            End Get
        End Property

        Public ReadOnly Property IsCharacter As Boolean
            Get
                Return _isCharacter
            End Get
        End Property

        Public ReadOnly Property PropertyName As String
            Get
                Return _propertyName
            End Get
        End Property

        Public ReadOnly Property PropertyValue As String
            Get
                Return _propertyValue
            End Get
        End Property

        Friend Sub New(propertyName As String, propertyValue As String, isNumerical As Boolean, isCharacter As Boolean)
            _propertyName = propertyName
            _propertyValue = propertyValue
            _isNumerical = isNumerical
            _isCharacter = isCharacter
        End Sub
    End Structure

    ''' <summary>
    ''' Component settings plus a list of properties. Copying this structure copies the list
    ''' reference, so every copy reads and appends to the same property list. A default instance
    ''' built without the constructor has no list, so AddPropertyData on it fails and
    ''' GetPropertyTemplate returns Nothing.
    ''' </summary>
    Public Structure AzComponentConfigData
        Private lisPropertyData As List(Of AzComponentPropertyConfigData)
        Private _orderId As UInt16, _abbreviateName As String, _unit As String
        Private _componentType As AzEnum.AzComponentType, _componentPropertyItem As ReadOnlyCollection(Of AzComponentPropertyConfigData)

        Public ReadOnly Property ComponentType As AzEnum.AzComponentType
            Get
                Return _componentType
            End Get
        End Property

        Public ReadOnly Property AbrreviateName As String
            Get
                Return _abbreviateName
            End Get
        End Property

        Public ReadOnly Property Unit As String
            Get
                Return _unit
            End Get
        End Property

        Public ReadOnly Property OrderId As UInt16
            Get
                Return _orderId
            End Get
        End Property

        Public ReadOnly Property ComponentPropertyItem As ReadOnlyCollection(Of AzComponentPropertyConfigData)
            Get
                Return _componentPropertyItem
            End Get
        End Property

        Public Sub New(componentType As AzEnum.AzComponentType, abbreviateName As String, unit As String, orderId As UInt16)
            _abbreviateName = abbreviateName
            _unit = unit
            _orderId = orderId
            _componentType = componentType
            lisPropertyData = New List(Of AzComponentPropertyConfigData)
            ' The read-only view wraps the same list, so later AddPropertyData calls show through
            ' ComponentPropertyItem without rebuilding it.
            _componentPropertyItem = New ReadOnlyCollection(Of AzComponentPropertyConfigData)(lisPropertyData)
        End Sub

        Public Function AddPropertyData(propertyName As String, propertyValue As String, isNumerical As Boolean,
                                        isCharacter As Boolean) As AzComponentPropertyConfigData
            Dim tmp As AzComponentPropertyConfigData
            tmp = New AzComponentPropertyConfigData(propertyName, propertyValue, isNumerical, isCharacter)
            lisPropertyData.Add(tmp)
            Return tmp
        End Function

        ''' <summary>
        ''' Builds a fresh name-to-value dictionary from the properties, giving callers a mutable
        ''' copy of the defaults; two properties with the same name make Dictionary.Add throw.
        ''' </summary>
        Public Function GetPropertyTemplate() As Dictionary(Of String, String)
            ' Checking the view is enough to detect a default instance, because the constructor
            ' sets the view and the list together.
            If _componentPropertyItem Is Nothing Then
                Return Nothing
            End If

            Dim dic As New Dictionary(Of String, String)(_componentPropertyItem.Count)
            For Each config In lisPropertyData
                dic.Add(config.PropertyName, config.PropertyValue)
            Next

            Return dic
        End Function
    End Structure

    ''' <summary>
    ''' Each category keeps a list for ordered, read-only enumeration and a dictionary for keyed
    ''' lookup; the Add methods are the only writers and keep both in step.
    ''' </summary>
    Public Class SystemConfigManager
        Private lisUnitConvertData As New List(Of UnitConvertData), lisSystemConfigData As New List(Of AzSystemConfigData)
        Private lisComponentConfigData As New List(Of AzComponentConfigData)
        Private dicUnitConvertMapping As New Dictionary(Of String, UnitConvertData)
        Private dicSystemMapping As New Dictionary(Of AzEnum.AzSystemType, AzSystemConfigData)
        Private dicComponentMapping As New Dictionary(Of AzEnum.AzComponentType, AzComponentConfigData)
        ''' <summary>
        ''' These views wrap the lists above, so items added later are visible through the public
        ''' properties.
        ''' </summary>
        Private _unitConvertItem As New ReadOnlyCollection(Of UnitConvertData)(lisUnitConvertData)
        Private _systemConfigItem As New ReadOnlyCollection(Of AzSystemConfigData)(lisSystemConfigData)
        Private _componentConfigData As New ReadOnlyCollection(Of AzComponentConfigData)(lisComponentConfigData)

        Public ReadOnly Property UnitConvertItem As ReadOnlyCollection(Of UnitConvertData)
            Get
                Return _unitConvertItem
            End Get
        End Property

        Public ReadOnly Property SystemConfigItem As ReadOnlyCollection(Of AzSystemConfigData)
            Get
                Return _systemConfigItem
            End Get
        End Property

        Public ReadOnly Property ComponentConfigData As ReadOnlyCollection(Of AzComponentConfigData)
            Get
                Return _componentConfigData
            End Get
        End Property

        ''' <summary>
        ''' Returns False without changing anything when the base unit is already registered, so the
        ''' first entry for a key wins; the other two Add methods follow the same rule.
        ''' </summary>
        Public Function AddUnitConvertData(unitConvertData As UnitConvertData) As Boolean
            If dicUnitConvertMapping.ContainsKey(unitConvertData.BaseUnit) Then
                Return False
            End If

            lisUnitConvertData.Add(unitConvertData)
            dicUnitConvertMapping.Add(unitConvertData.BaseUnit, unitConvertData)
            Return True
        End Function

        Public Function AddSystemConfigData(systemConfigData As AzSystemConfigData) As Boolean
            If dicSystemMapping.ContainsKey(systemConfigData.SystemType) Then
                Return False
            End If

            lisSystemConfigData.Add(systemConfigData)
            dicSystemMapping.Add(systemConfigData.SystemType, systemConfigData)
            Return True
        End Function

        Public Function AddComponentConfigData(componentConfigData As AzComponentConfigData) As Boolean
            If dicComponentMapping.ContainsKey(componentConfigData.ComponentType) Then
                Return False
            End If

            lisComponentConfigData.Add(componentConfigData)
            dicComponentMapping.Add(componentConfigData.ComponentType, componentConfigData)
            Return True
        End Function

        ''' <summary>
        ''' A missing base unit yields a default structure whose BaseUnit and dictionary are
        ''' Nothing; GetUnitConvertFactor relies on that to detect the miss.
        ''' </summary>
        Public Function GetUnitConvertData(baseUnit As String) As UnitConvertData
            If dicUnitConvertMapping.ContainsKey(baseUnit) Then
                Return dicUnitConvertMapping(baseUnit)
            Else
                Dim tmp As UnitConvertData
                Return tmp
            End If
        End Function

        ''' <summary>
        ''' Falls back to a factor of 1 both when the base unit is unknown and when it lacks the
        ''' target unit, so unknown conversions leave values unchanged. If base unit "a" maps "b" to
        ''' 0.001, ("a","b") gives 0.001 and ("a","c") gives 1.
        ''' </summary>
        Public Function GetUnitConvertFactor(baseUnit As String, convertUnit As String) As Double
            Dim convertData As UnitConvertData = GetUnitConvertData(baseUnit)
            If convertData.BaseUnit = Nothing Then
                Return 1
            End If

            Return convertData.GetConverFactor(convertUnit)
        End Function

        ''' <summary>
        ''' An unknown system type returns a default structure rather than throwing; its
        ''' AbbreviateName is Nothing.
        ''' </summary>
        Public Function GetSystemConfigData(systemType As AzEnum.AzSystemType) As AzSystemConfigData
            If dicSystemMapping.ContainsKey(systemType) Then
                Return dicSystemMapping(systemType)
            Else
                Dim tmp As AzSystemConfigData
                Return tmp
            End If
        End Function

        ''' <summary>
        ''' An unknown component type returns a default structure with no property list, so its
        ''' GetPropertyTemplate returns Nothing.
        ''' </summary>
        Public Function GetComponentConfigData(componentType As AzEnum.AzComponentType) As AzComponentConfigData
            If dicComponentMapping.ContainsKey(componentType) Then
                Return dicComponentMapping(componentType)
            Else
                Dim tmp As AzComponentConfigData
                Return tmp
            End If
        End Function

        ''' <summary>
        ''' Expects the document to contain all four sections read below; SelectSingleNode returns
        ''' Nothing for a missing one and the following loop then throws. Every child iterated must
        ''' be an element, since the loops cast each node to XmlElement.
        ''' </summary>
        Public Sub InitByXmlDoc(xmlDoc As XmlDocument)
            Dim nodeCptHie As XmlNode = xmlDoc.SelectSingleNode("/AzDataConfig/SystemHierarchy")
            Dim specialType As AzEnum.AzSpecialityType = AzEnum.AzSpecialityType.未定义, systemType As AzEnum.AzSystemType = AzEnum.AzSystemType.未定义
            ' The system section has three levels: grouping elements, then elements named after a
            ' speciality, then system elements carrying Type and Code attributes.
            For Each nodeSpecial As XmlElement In nodeCptHie.ChildNodes
                For Each nodeElem As XmlElement In nodeSpecial.ChildNodes
                    ' The results of TryParse are not checked, so an unrecognised speciality or
                    ' system name still produces an entry; on failure TryParse sets the enum's
                    ' default value, not the previous one.
                    [Enum].TryParse(nodeElem.Name, specialType)
                    For Each nodeSystem As XmlElement In nodeElem.ChildNodes
                        [Enum].TryParse(nodeSystem.GetAttribute("Type"), systemType)
                        Dim systemConfigData As New AzSystemConfigData(nodeSystem.GetAttribute("Code"), specialType,
                                                                       systemType)
                        ' A repeated system type is ignored because AddSystemConfigData returns
                        ' False for it.
                        AddSystemConfigData(systemConfigData)
                    Next
                Next
            Next

            Dim cptType As AzEnum.AzComponentType = AzEnum.AzComponentType.未定义
            Dim dicNameMapping As New Dictionary(Of String, AzComponentConfigData)
            Dim nodeCptHie2 As XmlNode = xmlDoc.SelectSingleNode("/AzDataConfig/CptHierarchy")
            Dim tmpComponent As AzComponentConfigData
            ' In the component section, each child of a top-level class element is named after a
            ' component type and carries ShortName, Unit and OrderId attributes.
            For Each nodeBigClass As XmlElement In nodeCptHie2.ChildNodes
                For Each nodeSmallClass As XmlElement In nodeBigClass.ChildNodes
                    ' Elements whose name is not a component type are skipped, so they cannot
                    ' receive properties later.
                    If Not [Enum].TryParse(nodeSmallClass.Name, cptType) Then
                        Continue For
                    End If

                    ' CUShort throws when OrderId is absent, not numeric or outside 0 to 65535.
                    tmpComponent = New AzComponentConfigData(cptType, nodeSmallClass.GetAttribute("ShortName"),
                                                             nodeSmallClass.GetAttribute("Unit"),
                                                             CUShort(nodeSmallClass.GetAttribute("OrderId")))
                    ' The name map keeps its own copy so the property section can find the
                    ' component by element name. Both copies share one property list, so
                    ' properties added below reach the copy stored by AddComponentConfigData. A
                    ' repeated element name makes Add throw.
                    dicNameMapping.Add(nodeSmallClass.Name, tmpComponent)
                    AddComponentConfigData(tmpComponent)
                Next
            Next

            Dim nodeCptProp As XmlNode = xmlDoc.SelectSingleNode("/AzDataConfig/CptProperty")
            Dim configData As AzComponentConfigData
            ' In the property section, each child is named like a component element above and
            ' holds property elements with Name, Value, NumTag and TZ; a name not registered above
            ' throws KeyNotFoundException.
            For Each nodeCompoent As XmlElement In nodeCptProp
                configData = dicNameMapping(nodeCompoent.Name)
                For Each nodeProp As XmlElement In nodeCompoent.ChildNodes
                    ' The flags are integers read as booleans: NumTag="1" and TZ="0" give
                    ' isNumerical True and isCharacter False; a missing flag attribute makes CInt
                    ' throw.
                    configData.AddPropertyData(nodeProp.GetAttribute("Name"), nodeProp.GetAttribute("Value"),
                                               CInt(nodeProp.GetAttribute("NumTag")) <> 0,
                                               CInt(nodeProp.GetAttribute("TZ")) <> 0)
                Next
            Next

            ' In the unit section, each element names a base unit and holds conversion elements
            ' whose Value is the factor and whose Name lists one or more unit names separated by
            ' "|".
            Dim nodeUnitConvert As XmlNode = xmlDoc.SelectSingleNode("/AzDataConfig/Report/UnitConvert")
            Dim convertData As UnitConvertData, wz As Double, strUnits() As String
            For Each nodeUnit As XmlElement In nodeUnitConvert.ChildNodes
                convertData = New UnitConvertData(nodeUnit.GetAttribute("Name"))
                For Each nodeConvert As XmlElement In nodeUnit.ChildNodes
                    wz = CDbl(nodeConvert.GetAttribute("Value"))
                    strUnits = nodeConvert.GetAttribute("Name").Split("|"c)
                    ' Every name in the list gets the same factor, so Name="x|y" with Value="0.5"
                    ' adds both x and y at 0.5; a name repeated within one base unit makes
                    ' Dictionary.Add throw.
                    For Each strUnit In strUnits
                        convertData.AddConvertUnit(strUnit, wz)
                    Next
                Next

                ' The unit is registered only after all its conversions are filled; a repeated
                ' base unit is dropped.
                AddUnitConvertData(convertData)
            Next
        End Sub
    End Class
End Namespace
