' Loads a single account opportunity through a shared data layer. The shared constructor builds
' the instance and data layer once, and RetrieveAccountOpportunityById passes the id with the
' current server URL.
Imports BrimeDor.Office.OfficeModel.DocumentModel

Namespace OfficeModel.AccountOpportunityModel
    Public Class AccountOpportunityBusinessLayer

#Region "Private Fields"

        Private Shared _initialized As Boolean
        Private Shared _instance As AccountOpportunityBusinessLayer
        Private Shared _accountOpportunityDataLayer As AccountOpportunityDataLayer = Nothing


#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Runs before the first shared member is used, so the data layer already exists when a
        ''' retrieve call reaches it.
        ''' </summary>
        Shared Sub New()
            If Not _initialized Then
                _instance = New AccountOpportunityBusinessLayer()
                _accountOpportunityDataLayer = New AccountOpportunityDataLayer()
                _initialized = True
            End If
        End Sub

        Public Shared Function RetrieveAccountOpportunityById(opportunity As Integer) As Data.AccountOpportunityData

            ' The server URL is read from the current application context at each call, not stored
            ' here.
            Return _accountOpportunityDataLayer.Retrieve(opportunity, Client.ApplicationContext.Current.ServerUrl)

        End Function

#End Region

    End Class
End Namespace
