Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Services.BinaryService
    
    <System.Runtime.Serialization.DataContractAttribute(Name:="BinaryData", [Namespace]:="http://www.vendor.example/schemas/entities/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class BinaryData
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataField As BrimeDor.Office.Client.Services.BinaryService.EntityObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataStringField As BrimeDor.Office.Client.Services.BinaryService.EntityString
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EncodedField As BrimeDor.Office.Client.Services.BinaryService.EntityBoolean
        
        Private MessageIDField As BrimeDor.Office.Client.Services.BinaryService.EntityGuid
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SequenceField As BrimeDor.Office.Client.Services.BinaryService.EntityInteger
        
        <Global.System.NonSerializedAttribute()>  _
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Data() As BrimeDor.Office.Client.Services.BinaryService.EntityObject
            Get
                Return Me.DataField
            End Get
            Set
                If (Me.DataField.Equals(value) <> True) Then
                    Me.DataField = value
                    Me.RaisePropertyChanged("Data")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DataString() As BrimeDor.Office.Client.Services.BinaryService.EntityString
            Get
                Return Me.DataStringField
            End Get
            Set
                If (Me.DataStringField.Equals(value) <> True) Then
                    Me.DataStringField = value
                    Me.RaisePropertyChanged("DataString")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Encoded() As BrimeDor.Office.Client.Services.BinaryService.EntityBoolean
            Get
                Return Me.EncodedField
            End Get
            Set
                If (Me.EncodedField.Equals(value) <> True) Then
                    Me.EncodedField = value
                    Me.RaisePropertyChanged("Encoded")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property MessageID() As BrimeDor.Office.Client.Services.BinaryService.EntityGuid
            Get
                Return Me.MessageIDField
            End Get
            Set
                If (Me.MessageIDField.Equals(value) <> True) Then
                    Me.MessageIDField = value
                    Me.RaisePropertyChanged("MessageID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Sequence() As BrimeDor.Office.Client.Services.BinaryService.EntityInteger
            Get
                Return Me.SequenceField
            End Get
            Set
                If (Me.SequenceField.Equals(value) <> True) Then
                    Me.SequenceField = value
                    Me.RaisePropertyChanged("Sequence")
                End If
            End Set
        End Property
        
        Protected Sub [RaisePropertyChanged](ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
