Imports System.ServiceModel

Imports BrimeDor.Office.Client.Services.ProfileService
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.Exceptions

Namespace OfficeModel.DocumentModel

    ''' <summary>
    ''' Reads, updates and deletes profile settings through the profile service. Service faults are
    ''' wrapped, and other exceptions are rethrown.
    ''' </summary>
    Public Class ProfileDataLayer
        Inherits OfficeDataLayerBase

        Private _profileSettingData As ProfileData

#Region "Enum"

        ''' <summary>
        ''' Setting Group Enum.
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum SettingGroupEnum
            ''' <summary>
            ''' These values are sent to the service as integers (None = 0, Document = 1,
            ''' Office_Addin_2007 = 2). Reordering the members changes which stored group is
            ''' addressed.
            ''' </summary>
            None
            Document
            Office_Addin_2007
        End Enum

        ''' <summary>
        ''' Setting Type Enum.
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum SettingTypeEnum
            ''' <summary>
            ''' These explicit values are sent as the setting Type, so they must stay unchanged.
            ''' </summary>
            SynergyGeneral = 0 'Server
            SynergyAdmin = 1 'Admin
            SynergyUser = 2
            UserCascaded = 3
        End Enum

#End Region

        ''' <summary>
        ''' Retrieve User Settings.
        ''' </summary>
        ''' <param name="settingGroup"></param>
        ''' <returns></returns>
        ''' <remarks>This function is using WCF Service.
        ''' We retrieve an entity from the BaseEntityService
        ''' by passing in a RetrieveCriteria.</remarks>
        Public Function Retrieve(ByVal settingGroup As SettingGroupEnum) As Array

            Dim data As DataSet = Nothing
            Try

                ' Retrieve the Settings.
                Dim criteria As RetrieveCriteria = New RetrieveCriteria() With {.EntityName = "Profile"}
                Dim properties As QueryProperty()

                ' Add the criteria that we wish to refine by.
                properties = New QueryProperty(0) {}
                ' There is a single filter, SettingGroup equal to the enum's integer value, so
                ' every profile setting in that group is returned.
                properties.SetValue(New QueryProperty() With {.PropertyName = "SettingGroup",
                                                              .Operation = "=",
                                                              .PropertyValue = CInt(settingGroup)}, 0)

                ' Add to query.
                criteria.FilterQuery = New FilterQuery()
                criteria.FilterQuery.Properties = properties

                ' Call the service.
                data = ProfileServiceUtil.Retrieve(criteria)
            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

            ' Return the array of info.
            Return data.Entities
        End Function

        ''' <summary>
        ''' Update User Settings.
        ''' </summary>
        ''' <param name="settingGroup">Setting Group.</param>
        ''' <param name="settingType">Setting Type.</param>
        ''' <param name="settingName">Setting Name.</param>
        ''' <param name="settingValue">Setting Value.</param>
        ''' <returns></returns>
        Public Function Update(ByVal settingGroup As SettingGroupEnum,
                               ByVal settingType As SettingTypeEnum,
                               ByVal settingName As String,
                               ByVal settingValue As Object) As Boolean

            Try
                Dim profileSettingData As ProfileData = New ProfileData
                With profileSettingData
                    ' A setting is identified by group, type and name. The value is passed through
                    ' as Object, without conversion.
                    .SettingGroup = New EntityInteger With {.Value = settingGroup, .IsDirty = True}
                    .Type = New EntityInteger With {.Value = settingType, .IsDirty = True}
                    .Name = New EntityString With {.Value = settingName, .IsDirty = True}
                    .Value = New EntityObject With {.Value = settingValue, .IsDirty = True}
                End With

                ' Call service and return
                Return ProfileServiceUtil.Update(profileSettingData)

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Delete User Settings.
        ''' </summary>
        ''' <remarks></remarks>
        Public Function Delete(ByVal settingGroup As SettingGroupEnum,
                               ByVal settingType As SettingTypeEnum,
                               ByVal settingName As String) As Boolean

            Try
                Dim profileSettingData As ProfileData = New ProfileData
                With profileSettingData
                    .SettingGroup = New EntityInteger With {.Value = settingGroup, .IsDirty = True}
                    .Type = New EntityInteger With {.Value = settingType, .IsDirty = True}
                    .Name = New EntityString With {.Value = settingName, .IsDirty = True}
                    ' Delete identifies the setting the same way as Update, and sends an empty
                    ' string as its value.
                    .Value = New EntityObject With {.Value = String.Empty, .IsDirty = True}
                End With

                ' Call service and return
                Return ProfileServiceUtil.Delete(profileSettingData)

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

        End Function

    End Class

End Namespace
