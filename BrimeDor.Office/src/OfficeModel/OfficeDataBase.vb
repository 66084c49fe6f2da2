Imports System.Collections.Specialized
Imports System.Windows.Forms

Imports BrimeDor.Office.Client.Collections
Imports BrimeDor.Office.Client.Services.MetadataService
Imports BrimeDor.Office.Client.Utils

Namespace OfficeModel
    ''' <summary>
    ''' Represents a base class for All data structures.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class OfficeDataBase(Of T)
        Implements ICloneable

        ''' <summary>
        ''' Metadata is fetched once per EntityName and cached. Later instances with the same name
        ''' get their own copy of the cached name, mandatory and visible values, so dirty and
        ''' IsNothing flags are kept per instance.
        ''' </summary>
        Sub New()

            ' Shared fields of a generic class exist once per closed type, so each T has its own
            ' cache.
            If _metadataRetrieved Is Nothing Then
                _metadataRetrieved = New HybridDictionary()
            End If

            ' EntityName is read before the derived constructor body runs, so it must not depend
            ' on fields that constructor sets.
            If _metadataRetrieved.Contains(EntityName) Then
                _metadataProperties = New NamedCollection(Of PropertyMetadata)()
                For Each cached As PropertyMetadata In CType(_metadataRetrieved(EntityName), NamedCollection(Of PropertyMetadata))
                    _metadataProperties.Add(New PropertyMetadata() With {.Name = cached.Name, .IsMandatory = cached.IsMandatory, .IsVisible = cached.IsVisible})
                Next
            Else
                ' This is assigned before retrieval because InternalRetriveMetadata fills it
                ' through MetadataProperties.
                _metadataProperties = New NamedCollection(Of PropertyMetadata)()
                InternalRetriveMetadata()
                ' The entry is cached only after retrieval succeeds. If retrieval throws, the next
                ' instance tries again.
                _metadataRetrieved.Add(EntityName, _metadataProperties)
            End If

            ' Each new instance gets a fresh id, but Clone copies the existing one.
            _instanceId = Guid.NewGuid()

        End Sub

        Private _instanceId As Guid
        Private _metadataProperties As NamedCollection(Of PropertyMetadata)

#Region "Protected Properites"

        ''' <summary>
        ''' Gets the instanceId of this object.
        ''' </summary>
        ''' <value></value>
        ''' <returns>The instanceId of this object.</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property InstanceId() As Guid
            Get
                Return _instanceId
            End Get
        End Property

        ''' <summary>
        ''' Gets the metadata values.
        ''' </summary>
        ''' <value></value>
        ''' <returns>The metadata collection.</returns>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()> _
        Public ReadOnly Property MetadataProperties() As NamedCollection(Of PropertyMetadata)
            Get
                Return _metadataProperties
            End Get
        End Property

#End Region

#Region "Protected Methods"

        ''' <summary>
        ''' Returns the list of dirty property names.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ToDirtyPropertyNameList() As List(Of String)

            Dim dirtyPropertyNames As New List(Of String)
            
            For Each metadata As PropertyMetadata In _metadataProperties
                If metadata.IsDirty Then
                    dirtyPropertyNames.Add(metadata.Name)
                End If
            Next

            Return dirtyPropertyNames

        End Function

        ''' <summary>
        ''' Determines if the property identified by propertyName is dirty or not.
        ''' </summary>
        ''' <param name="propertyName">The name of the property.</param>
        ''' <param name="isDirty">Whether the property is dirty.</param>
        ''' <remarks></remarks>
        Public Sub SetDirty(ByVal propertyName As String, ByVal isDirty As Boolean)
            ' A name not yet in the metadata is added to this instance's collection.
            If _metadataProperties.Contains(propertyName) Then
                _metadataProperties(propertyName).IsDirty = isDirty
            Else
                _metadataProperties.Add(New PropertyMetadata() With {.Name = propertyName, .IsDirty = isDirty})
            End If
        End Sub

        ''' <summary>
        ''' Determines if the value has changed and the property need to be in the dirty state.
        ''' </summary>
        ''' <param name="propertyName">The property name.</param>
        ''' <param name="oldValue">The old value.</param>
        ''' <param name="newValue">The new value.</param>
        ''' <returns>Boolean indicating is the property changed.</returns>
        ''' <remarks></remarks>
        Protected Function OnSetDirty(ByVal propertyName As String, ByVal oldValue As Object, ByVal newValue As Object) As Boolean          
            ' Empty means Nothing, "" or Guid.Empty. Going from empty to non-empty marks the
            ' property dirty and not Nothing. Going from empty to empty, or from a value to an
            ' equal one, returns False. IsDirty is never cleared here.
            If CheckValueIsEmpty(oldValue) Then
                If Not CheckValueIsEmpty(newValue) Then
                    If Not _metadataProperties.Contains(propertyName) Then
                        _metadataProperties.Add(New PropertyMetadata() With {.Name = propertyName, .IsDirty = True})
                    Else
                        _metadataProperties(propertyName).IsDirty = True
                        _metadataProperties(propertyName).IsNothing = False
                    End If
                    Return True
                End If
            ElseIf Not oldValue.Equals(newValue) Then
                ' Equality uses oldValue.Equals, so a boxed Integer 1 and a Long 1 count as
                ' different.
                If Not _metadataProperties.Contains(propertyName) Then
                    _metadataProperties.Add(New PropertyMetadata() With {.Name = propertyName, .IsDirty = True})
                Else
                    _metadataProperties(propertyName).IsDirty = True
                End If

                'Set the IsNothing property
                If CheckValueIsEmpty(newValue) Then
                    _metadataProperties(propertyName).IsNothing = True
                Else
                    _metadataProperties(propertyName).IsNothing = False
                End If

                Return True
            End If
        End Function

        ''' <summary>
        ''' Retrieves true if the property is dirty.
        ''' </summary>
        ''' <param name="propertyName">The name of the property.</param>
        ''' <returns>True if is dirty, then false.</returns>
        ''' <remarks></remarks>
        Protected Function IsDirty(ByVal propertyName As String) As Object
            ' An unknown name throws. The Boolean result is returned boxed as Object.
            If Not _metadataProperties.Contains(propertyName) Then
                Throw New ArgumentOutOfRangeException("propertyName")
            End If
            Return _metadataProperties(propertyName).IsDirty
        End Function

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Retrieve metadata from the MetadataService.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Sub InternalRetriveMetadata()

            ' EntityName must convert to a String.
            Dim metadataEntity As MetadataEntity = MetadataServiceUtil.Retrieve(CStr(EntityName))

            For Each metadataProperty As MetadataProperty In metadataEntity.Interface.Properties

                ' An existing entry keeps its IsDirty flag, since only name, mandatory and visible
                ' are copied.
                If MetadataProperties.Contains(metadataProperty.Name) Then

                    CopyMetadataValue(metadataProperty, MetadataProperties(metadataProperty.Name))

                Else

                    Dim propertyMetadata As New PropertyMetadata()

                    CopyMetadataValue(metadataProperty, propertyMetadata)

                    MetadataProperties.Add(propertyMetadata)

                End If

            Next

        End Sub

        ''' <summary>
        ''' Determines if the property is visible for this entity.
        ''' </summary>
        ''' <param name="name"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function CheckPropertyIsVisible(ByVal name As String) As Boolean
            ' Every property is visible by default. This runs only while the first instance of an
            ' entity name is built, and its result is then cached for all later instances.
            Return True
        End Function

        ''' <summary>
        ''' Determines if the value is empty.
        ''' </summary>
        ''' <param name="value">The value to check.</param>
        ''' <returns>True, it the value is empty.</returns>
        ''' <remarks></remarks>
        Private Function CheckValueIsEmpty(ByVal value As Object) As Boolean
            ' Other value types such as 0 or DateTime.MinValue count as non-empty. Nothing is not
            ' a String, so it reaches the last branch and counts as empty.
            If TypeOf (value) Is String Then
                Return String.IsNullOrEmpty(CStr(value))
            ElseIf TypeOf (value) Is Guid Then
                Return value.Equals(Guid.Empty)
            Else
                Return value Is Nothing
            End If
        End Function

        Private Sub CopyMetadataValue(ByRef source As MetadataProperty, ByRef destination As PropertyMetadata)

            With destination

                .Name = source.Name
                .IsMandatory = source.Mandatory
                .IsVisible = CheckPropertyIsVisible(source.Name)

            End With

        End Sub

#End Region

        ''' <summary>
        ''' This is the cache key, compared with HybridDictionary's default case-sensitive key
        ''' equality.
        ''' </summary>
        Protected MustOverride ReadOnly Property EntityName() As Object

        ''' <summary>
        ''' This cache is shared by every instance of the same T.
        ''' </summary>
        Public Shared _metadataRetrieved As HybridDictionary

#Region "ICloneable Members"

        ''' <summary>
        ''' Create a clone of this object.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>Be aware that the _instanceId will be copied too.</remarks>
        Public Overridable Function Clone() As Object Implements System.ICloneable.Clone

            ' If serializing or casting fails, copy stays Nothing, so the caller gets Nothing
            ' instead of an exception.
            Dim copy As T = CType(Nothing, T)

            Dim formatter As System.Runtime.Serialization.IFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

            Using stream As System.IO.Stream = New System.IO.MemoryStream()
                Try
                    ' The derived class and every field type must be Serializable. The clone gets
                    ' its own copy of the metadata collection, detached from the shared cache.
                    formatter.Serialize(stream, Me)
                    stream.Seek(0, System.IO.SeekOrigin.Begin)
                    copy = CType(formatter.Deserialize(stream), T)

                Catch ex As Exception

                Finally
                    If stream IsNot Nothing Then
                        stream.Close()
                    End If
                End Try
            End Using

            Return copy

        End Function

#End Region

    End Class

    ''' <summary>
    ''' Represents a property metadata.
    ''' </summary>
    <Serializable()> _
    Public Class PropertyMetadata
        Implements Client.Collections.INamedItem

#Region " Public Properties "

        ''' <summary>
        ''' Gets or sets the name of the property.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Public Property Name() As String Implements Client.Collections.INamedItem.Name

        ''' <summary>
        ''' Gets or sets a value indicating whether a property is dirty.
        ''' </summary>
        ''' <value>True if is dirty, then false.</value>
        Public Property IsDirty() As Boolean

        ''' <summary>
        ''' Gets or sets a value indicating whether a property is mandatory.
        ''' </summary>
        ''' <value>True if it is mandatory, then false.</value>
        Public Property IsMandatory() As Boolean

        ''' <summary>
        ''' Gets or sets a value indicating whether a property is visible.
        ''' </summary>
        ''' <value>True if it is visible, then false.</value>
        Public Property IsVisible() As Boolean

        ''' <summary>
        ''' Gets or sets a value indicating whether the property value is empty.
        ''' </summary>
        ''' <value>True if the value is empty, then false.</value>
        Public Property IsNothing() As Boolean

#End Region

    End Class

End Namespace
