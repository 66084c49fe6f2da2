' Fetches one request from the request web service by Guid and copies its id, number and
' description into a RequestData, returning an empty RequestData instead of Nothing when the
' service gives none back.
Imports BrimeDor.Office.OfficeModel.RequestModel.Data

Namespace OfficeModel.RequestModel
Public Class RequestDataLayer
    Inherits OfficeDataLayerBase


    Public Function Retrieve(ByVal requestId As Guid) As RequestData
        Try
            Dim serviceData As New BrimeDor.Office.Client.Services.RequestService.RequestData With {
                .RequestID = New BrimeDor.Office.Client.Services.RequestService.EntityGuid With {.Value = requestId, .IsDirty = True}}

            ' If the service call throws, serviceData keeps the query object built above instead
            ' of becoming Nothing, and mapping goes on from it.
            Try
                serviceData = BrimeDor.Office.Client.Utils.RequestServiceUtil.Retrieve(serviceData)
            Catch ex As Exception
                'Never retun a null requestData, but just an empty one
            End Try

            If (Not serviceData Is Nothing) Then
                Dim requestData As New RequestData
                requestData.RequestId = serviceData.RequestID.Value
                requestData.RequestNumber = serviceData.RequestNumber.Value
                requestData.Description = serviceData.Description.Value

                Return requestData
            Else
                ' An empty RequestData keeps RequestNumber 0, which callers read as "not found".
                Return New RequestData
            End If


        Catch oEx As Exception
            ' Any failure is rethrown as a plain Exception that keeps only the message.
            Throw New Exception(oEx.Message)
        End Try

    End Function

End Class
End Namespace
