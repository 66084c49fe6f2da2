' Holds one request's Guid, number and description as plain get/set fields with no checks.
' RequestDataLayer fills it from the service reply, and RequestBusinessLayer reads RequestNumber
' to decide whether the request exists.
Imports System

Namespace OfficeModel.RequestModel.Data
Public Class RequestData

#Region " Private Members "

    Private _requestId As Guid
    ''' <summary>
    ''' Left at its default of 0 in an empty instance, which CheckExistsInServerByRequestId reads as
    ''' "request not on the server".
    ''' </summary>
    Private _requestNumber As Integer
    ''' <summary>
    ''' the description of the request
    ''' </summary>
    ''' <remarks></remarks>
    Private _description As String
#End Region

#Region " Public Properties "

    Public Property RequestId() As Guid
        Get
            Return _requestId
        End Get
        Set(ByVal value As Guid)
            _requestId = value
        End Set
    End Property

    Public Property RequestNumber() As Integer
        Get
            Return _requestNumber
        End Get
        Set(ByVal value As Integer)
            _requestNumber = value
        End Set
    End Property

  
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

#End Region

End Class
End Namespace
