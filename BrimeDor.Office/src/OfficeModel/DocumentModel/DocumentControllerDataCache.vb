Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces

Namespace OfficeModel.DocumentModel

    ''' <summary>
    ''' What the document controller needs after a save's attachments are stored: the helpers
    ''' of the document saved under InstanceId.
    ''' </summary>
    Public Class DocumentControllerDataCache

        Public Sub New(ByVal instanceId As Guid)
            Me.InstanceId = instanceId
        End Sub

        Public ReadOnly Property InstanceId As Guid
        Public Property DocumentHelper As IOfficeDocumentHelper
        Public Property UIHelper As OfficeUIHelper

    End Class

    ''' <summary>Whether a document is published as normal, front page (with its summary) or headline news.</summary>
    Public Enum PublishUsageType
        Normal = 0
        FrontPage = 1
        HeadLine = 2
    End Enum

    ''' <summary>Whether a layout field of the save-as form is enabled.</summary>
    Public Enum FieldState
        Disable = 0
        Enable = 1
    End Enum

End Namespace
