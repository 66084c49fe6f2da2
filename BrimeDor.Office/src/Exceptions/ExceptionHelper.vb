' Turns typed WCF faults from several service proxies into OperationException objects that carry a
' list of ValidationErrors and an OperationError category. The untyped WrapExceptions works out
' which proxy's EntityFault the fault carries and hands it to the matching typed overload. That
' overload copies each per-property message into a ValidationErrors list, maps the fault code name
' through ExtractReason, and builds the exception. Because the base exception's constructors call
' LogToTrace, each of these exceptions is written to the log when it is created (not when it is
' thrown) if the debug setting is on.
Imports System.ServiceModel

Namespace Exceptions

    ''' <summary>
    ''' Root of the add-in's own exceptions; both constructors log right after base construction, so
    ''' subclasses are logged before their own constructor bodies run.
    ''' </summary>
    Public Class OfficeApplicationException : Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
            ExceptionHelper.LogToTrace(Me)
        End Sub
        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
            ExceptionHelper.LogToTrace(Me)
        End Sub
    End Class

    Public Class OperationException
        Inherits OfficeApplicationException


        ''' <summary>
        ''' Set by the constructor; the getter below still creates an empty list if it is Nothing,
        ''' so readers get an object, not Nothing.
        ''' </summary>
        Private _validationErrors As ValidationErrors
        Private _operationError As OperationError
        Public ReadOnly Property ValidationErrors() As ValidationErrors
            Get
                If IsNothing(_validationErrors) Then
                    _validationErrors = New ValidationErrors()
                End If
                Return _validationErrors
            End Get
        End Property

        Public Property OperationError() As OperationError
            Get
                Return _operationError
            End Get
            Set(ByVal value As OperationError)
                _operationError = value
            End Set
        End Property

        ''' <summary>
        ''' Friend, so only this assembly's code (in practice WrapExceptions) builds it; the message
        ''' is errors.ToString(), so errors must not be Nothing, and the base logging runs before
        ''' the two fields are assigned.
        ''' </summary>
        Friend Sub New(ByVal type As OperationError, ByVal errors As ValidationErrors, ByVal innerException As Exception)
            MyBase.New(errors.ToString(), innerException)
            _validationErrors = errors
            _operationError = type
        End Sub

    End Class

    Friend Class ExceptionHelper

        Public Shared Sub LogToTrace(ByVal ex As Exception)
            If OfficeCore.Setting.Debug Then
                OfficeCore.Log.WriteException(ex)
            End If

        End Sub

        ''' <summary>
        ''' Each service proxy declares its own EntityFault and WSExceptionInfo types with the same
        ''' shape, so the detail type decides the overload; a fault with any other detail type,
        ''' including a plain FaultException, is rethrown as the same object instead of being
        ''' wrapped.
        ''' </summary>
        Public Shared Function WrapExceptions(ByVal exception As FaultException) As OperationException
            ' The CType gives the argument the specific generic type, so overload resolution picks
            ' the typed overload at compile time rather than calling this method again.
            If TypeOf exception Is FaultException(Of BrimeDor.Office.Client.Services.DocumentService.EntityFault) Then
                Return WrapExceptions(CType(exception, FaultException(Of BrimeDor.Office.Client.Services.DocumentService.EntityFault)))
            ElseIf TypeOf exception Is FaultException(Of BrimeDor.Office.Client.Services.BinaryService.EntityFault) Then
                Return WrapExceptions(CType(exception, FaultException(Of BrimeDor.Office.Client.Services.BinaryService.EntityFault)))
            ElseIf TypeOf exception Is FaultException(Of BrimeDor.Office.Client.Services.DocumentAttachmentService.EntityFault) Then
                Return WrapExceptions(CType(exception, FaultException(Of BrimeDor.Office.Client.Services.DocumentAttachmentService.EntityFault)))
            ElseIf TypeOf exception Is FaultException(Of BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault) Then
                Return WrapExceptions(CType(exception, FaultException(Of BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault)))
            ElseIf TypeOf exception Is FaultException(Of BrimeDor.Office.Client.Services.ProfileService.EntityFault) Then
                Return WrapExceptions(CType(exception, FaultException(Of BrimeDor.Office.Client.Services.ProfileService.EntityFault)))
            ElseIf TypeOf exception Is FaultException(Of BrimeDor.Office.Client.Services.RequestService.EntityFault) Then
                Return WrapExceptions(CType(exception, FaultException(Of BrimeDor.Office.Client.Services.RequestService.EntityFault)))
            Else
                Throw exception
            End If
        End Function

        ''' <summary>
        ''' Each WSExceptionInfo becomes one ValidationError keeping its PropertyName; e.g. infos
        ''' (Name, "Required") and (Date, "Invalid") give two entries and the message "Required"
        ''' CRLF "Invalid". With no infos, a single entry with an empty property name carries the
        ''' fault's own message.
        ''' </summary>
        Public Shared Function WrapExceptions(ByVal exception As FaultException(Of BrimeDor.Office.Client.Services.DocumentService.EntityFault)) As OperationException
            Dim errors As ValidationErrors = New ValidationErrors

            ' Detail and its Exceptions list are read with no Nothing check, so the fault must
            ' carry a filled Detail.
            If exception.Detail.Exceptions.Count > 0 Then
                Dim info As BrimeDor.Office.Client.Services.DocumentService.WSExceptionInfo
                For Each info In exception.Detail.Exceptions
                    errors.Add(info.PropertyName, info.Message)
                Next
            Else
                errors.Add("", exception.Message)
            End If

            ' The fault code name is compared against full server-side exception type names to
            ' choose the category; the fault's InnerException is passed on as the wrapped
            ' exception's inner one.
            Return New OperationException(ExtractReason(exception.Code.Name), errors, exception.InnerException)
        End Function

        ''' <summary>
        ''' Same mapping as the DocumentService overload, over the BinaryService proxy types.
        ''' </summary>
        Public Shared Function WrapExceptions(ByVal exception As FaultException(Of BrimeDor.Office.Client.Services.BinaryService.EntityFault)) As OperationException
            Dim errors As ValidationErrors = New ValidationErrors

            If exception.Detail.Exceptions.Count > 0 Then
                Dim info As BrimeDor.Office.Client.Services.BinaryService.WSExceptionInfo
                For Each info In exception.Detail.Exceptions
                    errors.Add(info.PropertyName, info.Message)
                Next
            Else
                errors.Add("", exception.Message)
            End If

            Return New OperationException(ExtractReason(exception.Code.Name), errors, exception.InnerException)
        End Function

        ''' <summary>
        ''' Same mapping, over the DocumentAttachmentService proxy types.
        ''' </summary>
        Public Shared Function WrapExceptions(ByVal exception As FaultException(Of BrimeDor.Office.Client.Services.DocumentAttachmentService.EntityFault)) As OperationException
            Dim errors As ValidationErrors = New ValidationErrors

            If exception.Detail.Exceptions.Count > 0 Then
                Dim info As BrimeDor.Office.Client.Services.DocumentAttachmentService.WSExceptionInfo
                For Each info In exception.Detail.Exceptions
                    errors.Add(info.PropertyName, info.Message)
                Next
            Else
                errors.Add("", exception.Message)
            End If

            Return New OperationException(ExtractReason(exception.Code.Name), errors, exception.InnerException)
        End Function

        ''' <summary>
        ''' Same mapping, over the DocumentTypeService proxy types.
        ''' </summary>
        Public Shared Function WrapExceptions(ByVal exception As FaultException(Of BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault)) As OperationException
            Dim errors As ValidationErrors = New ValidationErrors

            If exception.Detail.Exceptions.Count > 0 Then
                Dim info As BrimeDor.Office.Client.Services.DocumentTypeService.WSExceptionInfo
                For Each info In exception.Detail.Exceptions
                    errors.Add(info.PropertyName, info.Message)
                Next
            Else
                errors.Add("", exception.Message)
            End If

            Return New OperationException(ExtractReason(exception.Code.Name), errors, exception.InnerException)
        End Function

        ''' <summary>
        ''' Same mapping, over the ProfileService proxy types.
        ''' </summary>
        Public Shared Function WrapExceptions(ByVal exception As FaultException(Of BrimeDor.Office.Client.Services.ProfileService.EntityFault)) As OperationException
            Dim errors As ValidationErrors = New ValidationErrors

            If exception.Detail.Exceptions.Count > 0 Then
                Dim info As BrimeDor.Office.Client.Services.ProfileService.WSExceptionInfo
                For Each info In exception.Detail.Exceptions
                    errors.Add(info.PropertyName, info.Message)
                Next
            Else
                errors.Add("", exception.Message)
            End If

            Return New OperationException(ExtractReason(exception.Code.Name), errors, exception.InnerException)
        End Function

        ''' <summary>
        ''' Same mapping, over the RequestService proxy types.
        ''' </summary>
        Public Shared Function WrapExceptions(ByVal exception As FaultException(Of BrimeDor.Office.Client.Services.RequestService.EntityFault)) As OperationException
            Dim errors As ValidationErrors = New ValidationErrors

            If exception.Detail.Exceptions.Count > 0 Then
                Dim info As BrimeDor.Office.Client.Services.RequestService.WSExceptionInfo
                For Each info In exception.Detail.Exceptions
                    errors.Add(info.PropertyName, info.Message)
                Next
            Else
                errors.Add("", exception.Message)
            End If

            Return New OperationException(ExtractReason(exception.Code.Name), errors, exception.InnerException)
        End Function

        ''' <summary>
        ''' Exact, case-sensitive match on the whole name; e.g.
        ''' "Calvetro.Services.Exceptions.Entity.EntityDisabledException" gives WebServiceDisabled,
        ''' while any unlisted name, including an empty one or a short name without namespace, falls
        ''' to Unknown.
        ''' </summary>
        Private Shared Function ExtractReason(ByVal classType As String) As OperationError
            Select Case classType
                Case "Calvetro.Services.Exceptions.Entity.EntityValidationException"
                    Return OperationError.Validation
                Case "Calvetro.Services.Exceptions.Entity.EntityFunctionalException"
                    Return OperationError.Functional
                Case "Calvetro.Services.Exceptions.Entity.EntityDataNotFoundException"
                    Return OperationError.DataNotFound
                Case "Calvetro.Services.Exceptions.Entity.EntityDisabledException"
                    Return OperationError.WebServiceDisabled
                Case "Calvetro.Services.Exceptions.Entity.EntitySecurityException"
                    Return OperationError.Security
                Case "Calvetro.Services.EntityModel.DocumentManagement.NotAllowEditArchivedDocumentException"
                    Return OperationError.Archived
                Case Else
                    Return OperationError.Unknown
            End Select
        End Function

    End Class

    ''' <summary>
    ''' One message tied to the property it concerns; PropertyName is empty when the fault had no
    ''' per-property details.
    ''' </summary>
    Public Class ValidationError
        Private _propertyName As String
        Private _message As String

        Public Property PropertyName() As String
            Get
                Return _propertyName
            End Get
            Set(ByVal value As String)
                _propertyName = value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return _message
            End Get
            Set(ByVal value As String)
                _message = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Untyped CollectionBase storage with a typed indexer; Add is Friend, so only this assembly
    ''' fills it and other callers can only read.
    ''' </summary>
    Public Class ValidationErrors
        Inherits CollectionBase

        ''' <summary>
        ''' Wraps the pair in a new ValidationError; duplicates are kept, so the same property may
        ''' appear several times.
        ''' </summary>
        Friend Sub Add(ByVal propertyName As String, ByVal message As String)
            With List
                Dim item As New ValidationError()
                item.PropertyName = propertyName
                item.Message = message
                .Add(item)
            End With
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As ValidationError
            Get
                ' The cast from the untyped list holds because Add only ever stores
                ' ValidationError; an index outside 0 to Count-1 raises from the underlying list.
                Return CType(List(index), ValidationError)
            End Get
        End Property

        ''' <summary>
        ''' Returns the underlying list itself, not a copy.
        ''' </summary>
        Public ReadOnly Property Items() As ICollection
            Get
                Return List
            End Get
        End Property

        ''' <summary>
        ''' Joins the messages in insertion order with CRLF between them but not after the last,
        ''' dropping property names; e.g. "A" and "B" give "A" CRLF "B", one entry gives just its
        ''' message, and an empty list gives String.Empty.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim first As Boolean
            Dim result As String = String.Empty
            first = True
            Dim item As ValidationError
            For Each item In List
                If Not first Then
                    result &= vbCrLf
                End If
                result &= item.Message
                first = False
            Next
            Return result
        End Function
    End Class

End Namespace
