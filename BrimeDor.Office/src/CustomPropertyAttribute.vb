''' <summary>
''' Marks an enum field with how its value is stored: the storage type, the property name and
''' whether the property is shown as a column in the explorer. The constructor also builds a
''' PropertyAccessor key from a fixed prefix plus the name, and the mail wrapper tries that key
''' before falling back to user properties.
''' </summary>
<AttributeUsageAttribute(AttributeTargets.Field)> _
Public Class CustomPropertyAttribute
  Inherits System.Attribute

  Private _propertyAccessorName As String
  Private _customPropertyType As CustomPropertyType
  Private _customPropertyName As String
  Private _customPropertyShowColumnInExplorer As Boolean

  ''' <summary>
  ''' PropertyAccessorName is computed once here; changing CustomPropertyName later leaves it as it
  ''' was unless it is set separately.
  ''' </summary>
  Public Sub New(ByVal Type As CustomPropertyType, ByVal Name As String, Optional ByVal ShowColumnInExplorer As Boolean = False)
    _customPropertyType = Type
    _customPropertyName = Name
    _customPropertyShowColumnInExplorer = ShowColumnInExplorer
    _propertyAccessorName = "http://schemas.microsoft.com/mapi/string/{183B99EC-EF7E-46ac-ACA0-28D06BEE1604}/" + Name
  End Sub

  Public Property PropertyAccessorName() As String
    Get
      Return _propertyAccessorName
    End Get
    Set(ByVal value As String)
      _propertyAccessorName = value
    End Set
  End Property

  Public Property CustomPropertyType() As CustomPropertyType
    Get
      Return _customPropertyType
    End Get
    Set(ByVal value As CustomPropertyType)
      _customPropertyType = value
    End Set
  End Property

  Public Property CustomPropertyName() As String
    Get
      Return _customPropertyName
    End Get
    Set(ByVal value As String)
      _customPropertyName = value
    End Set
  End Property

  Public Property CustomPropertyShowColumnInExplorer() As Boolean
    Get
      Return _customPropertyShowColumnInExplorer
    End Get
    Set(ByVal value As Boolean)
      _customPropertyShowColumnInExplorer = value
    End Set
  End Property

End Class
