' Event data raised after an attachment is saved, carrying the instance ID, the document data and
' the saved file's details, plus a settable ReUpload flag. The constructor writes the saved file's
' ID back into the matching entry of data.Attachments. Entries are matched by full path and
' filename, so handlers receive document data that already carries the new ID.
Imports System.Security

Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data

Namespace OfficeModel.DocumentModel

    Public Class AfterSaveAttachmentEventArguments
        Inherits EventArgs

#Region "Properties"

        ''' <summary>Instance ID.</summary>
        Private _instanceId As Guid
        Public ReadOnly Property InstanceId As Guid
            Get
                Return _instanceId
            End Get
        End Property

        ''' <summary>Data.</summary>
        Private _data As DocumentData
        Public ReadOnly Property Data As DocumentData
            Get
                Return _data
            End Get
        End Property

        ''' <summary>Attachment File Details.</summary>
        Private _attachmentFileDetails As FileDetail
        Public ReadOnly Property AttachmentFileDetails As FileDetail
            Get
                Return _attachmentFileDetails
            End Get
        End Property

        ''' <summary>Flag that marks to re-upload file.</summary>
        Private _reUpload As Boolean = False
        ''' <summary>
        ''' Defaults to False and is the only settable property, so it is the one value a handler
        ''' can hand back through these arguments.
        ''' </summary>
        Public Property ReUpload As Boolean
            Get
                Return _reUpload
            End Get
            Set(ByVal value As Boolean)
                _reUpload = value
            End Set
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Both data and attachmentFileDetails must be non-null, because the loop below
        ''' dereferences _data.Attachments and the file details.
        ''' </summary>
        Public Sub New(ByVal instanceId As Guid, ByVal data As DocumentData, ByVal attachmentFileDetails As FileDetail)
            _instanceId = instanceId
            _data = data
            _attachmentFileDetails = attachmentFileDetails

            'Update _data with updated attachment file details.
            For Each attachment As FileDetail In _data.Attachments
                ' Only the first attachment whose full path and filename match gets the ID; when
                ' none match, _data is left unchanged.
                If attachment.FileFullPathAndFilename = _attachmentFileDetails.FileFullPathAndFilename Then
                    attachment.ID = _attachmentFileDetails.ID
                    Exit For
                End If
            Next
        End Sub

#End Region

    End Class

End Namespace
