' Two data-layer classes sit between the add-in's own data objects and the document type and
' document attachment services. The document type layer fetches a record by ID through
' DocumentTypeServiceUtil and keeps the last entity it got. It copies values by reflection between
' service entities, whose properties are wrappers carrying Value and IsDirty, and the add-in's
' plain data objects. The attachment layer reads an attachment record, pulls its binary content
' chunk by chunk by sequence number, joins the chunks in memory and then deletes them on the
' server. Saving goes the other way: the file is uploaded through BinaryDataLayer first, then an
' attachment record pointing at the returned message ID is saved. Service faults are converted by
' ExceptionHelper.WrapExceptions, and other exceptions are rethrown.
Imports BrimeDor.Office.Client.Services
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.Exceptions

Namespace OfficeModel.DocumentModel

#Region " DocumentTypeDataLayer "

    ''' <summary>
    ''' Class for retrieving and storing documnet type data
    ''' </summary>
    Public Class DocumentTypeDataLayer
        Inherits OfficeDataLayerBase

#Region " Local Declarations "

        ''' <summary>
        ''' Last entity fetched from the service. Retrieve reuses it when asked for the same ID
        ''' again and clears it when asked for ID 0.
        ''' </summary>
        Private _documentTypeEntityData As DocumentTypeService.DocumentTypeData
        ''' <summary>
        ''' Destination of the most recent entity-to-add-in mapping; it is the same object that the
        ''' mapping hands back to its caller.
        ''' </summary>
        Private _officeAddinDocumentTypeData As BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentTypeData

#End Region

#Region " Constructors "

        ''' <summary>
        ''' default constructor
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Should be used internally only at the moment
        ''' </summary>
        ''' <param name="documentTypeID">ID of the document type to retrieve</param>
        ''' <returns>
        ''' A <see cref="DocumentTypeData"/> containing the document type information
        ''' </returns>
        Public Function Retrieve(documentTypeID As Integer) As Office.OfficeModel.DocumentModel.Data.DocumentTypeData

            Try
                ' ID 0 means no document type. The cache is dropped, so the next non-zero request
                ' goes to the service.
                If documentTypeID = 0 Then
                    _documentTypeEntityData = Nothing
                    Return Nothing
                End If

                If _documentTypeEntityData Is Nothing Then
                    _documentTypeEntityData = New DocumentTypeService.DocumentTypeData()
                End If

                ' A service call happens only when the cached entity holds a different ID. Asking
                ' for 5 twice in a row calls the service once, and the second call maps the cached
                ' entity.
                If _documentTypeEntityData.ID.Value <> documentTypeID Then

                    With _documentTypeEntityData
                        .ID = New DocumentTypeService.EntityInteger With {.Value = documentTypeID, .IsDirty = True}
                        ' The request carries a fixed application GUID along with the ID. Both
                        ' wrappers are marked dirty, like every value this code sends to a
                        ' service.
                        .ApplicationID = New DocumentTypeService.EntityGuid With {.Value = New Guid("{B6CC4DB2-2D7F-4D84-8046-38BB8D78897B}"), .IsDirty = True}
                    End With

                    ' The reply replaces the cache. If the service returns Nothing, the cache
                    ' becomes Nothing and Retrieve returns Nothing.
                    _documentTypeEntityData = DocumentTypeServiceUtil.Retrieve(_documentTypeEntityData)
                End If

                If _documentTypeEntityData IsNot Nothing Then
                    ' No destination is passed here, so each call maps into a newly created add-in
                    ' object.
                    Return MapValueFromDocumentTypeEntityDataToOADocumentTypeData(_documentTypeEntityData)
                End If

            Catch ex As ServiceModel.FaultException
                Throw ExceptionHelper.WrapExceptions(ex)

            Catch ex As Exception
                Throw ex
            End Try

            Return Nothing

        End Function

        ''' <summary>
        ''' Convenience overload that maps into a new add-in object by passing Nothing as the
        ''' destination.
        ''' </summary>
        Public Function MapValueFromDocumentTypeEntityDataToOADocumentTypeData(ByVal documentTypeEntityData As DocumentTypeService.DocumentTypeData) As Office.OfficeModel.DocumentModel.Data.DocumentTypeData
            Try
                Return MapValueFromDocumentTypeEntityDataToOADocumentTypeData(documentTypeEntityData, Nothing)
            Catch ex As ServiceModel.FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Copies each public instance property of the entity onto the add-in property of the same
        ''' name, when that property exists and is writable. Entity properties with no counterpart
        ''' are skipped. A given destination is filled in place and returned; otherwise a new one is
        ''' made. A Nothing entity returns Nothing before anything else runs.
        ''' </summary>
        Public Function MapValueFromDocumentTypeEntityDataToOADocumentTypeData(ByVal documentTypeEntityData As DocumentTypeService.DocumentTypeData, ByVal officeAddinDocumentTypeData As Office.OfficeModel.DocumentModel.Data.DocumentTypeData) As Office.OfficeModel.DocumentModel.Data.DocumentTypeData
            If documentTypeEntityData Is Nothing Then
                Return Nothing
            End If

            Try
                Dim DocumentTypeEntityDataProperties() As System.Reflection.PropertyInfo = documentTypeEntityData.GetType.GetProperties(System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance)
                Dim destProperty As System.Reflection.PropertyInfo

                If officeAddinDocumentTypeData Is Nothing Then
                    _officeAddinDocumentTypeData = New Office.OfficeModel.DocumentModel.Data.DocumentTypeData
                Else
                    _officeAddinDocumentTypeData = officeAddinDocumentTypeData
                End If

                For Each [property] As System.Reflection.PropertyInfo In DocumentTypeEntityDataProperties
                    destProperty = _officeAddinDocumentTypeData.GetType().GetProperty([property].Name, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance)
                    If (destProperty IsNot Nothing) AndAlso (destProperty.CanWrite) Then
                        ' Each source property is a wrapper, so its late-bound value member is
                        ' read rather than the wrapper itself. For an ID wrapper holding 7, the
                        ' add-in property receives the plain 7.
                        destProperty.SetValue(_officeAddinDocumentTypeData, [property].GetValue(documentTypeEntityData, Nothing).value, Nothing)
                    End If
                Next

                Return _officeAddinDocumentTypeData

            Catch ex As ServiceModel.FaultException
                Throw ExceptionHelper.WrapExceptions(ex)

            Catch ex As Exception
                Throw ex

            End Try
        End Function

        ''' <summary>
        ''' Builds a fresh service entity from only the properties the add-in object reports as
        ''' dirty, so untouched properties stay unset on the entity. The parameter is typed as the
        ''' add-in DocumentData class. A Nothing input returns Nothing.
        ''' </summary>
        Public Function MapValueFromOADocumentTypeDataToDocumentTypeEntityData(ByVal officeAddinDocumentTypeData As Office.OfficeModel.DocumentModel.Data.DocumentData) As DocumentTypeService.DocumentTypeData
            If officeAddinDocumentTypeData Is Nothing Then
                Return Nothing
            End If

            Try
                Dim documentTypeEntityData As New DocumentTypeService.DocumentTypeData

                ' Names come from ToDirtyPropertyNameList. A name with no public instance property
                ' on the entity is passed over.
                For Each prName As String In officeAddinDocumentTypeData.ToDirtyPropertyNameList()
                    Dim destProperty As System.Reflection.PropertyInfo = documentTypeEntityData.GetType.GetProperty(prName, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance)

                    Dim oAddinClassType As Type = officeAddinDocumentTypeData.GetType
                    ' The raw value is read from the add-in object's property of that name before
                    ' the code checks whether the entity has a matching property.
                    Dim propInfo As Object = oAddinClassType.GetProperty(prName).GetValue(officeAddinDocumentTypeData, Nothing)

                    If destProperty IsNot Nothing Then
                        ' The wrapper type is chosen by the entity property's type name. For
                        ' example, an EntityString property whose add-in value is "Memo" gets a
                        ' new EntityString with Value "Memo" and IsDirty True. Type names outside
                        ' the five cases leave the property unset.
                        Dim entityTypeName As String = destProperty.PropertyType.Name

                        'Fill all the detail properties
                        Select Case entityTypeName
                            Case "EntityBoolean"
                                Dim value As New DocumentTypeService.EntityBoolean With {.Value = propInfo, .IsDirty = True}
                                destProperty.SetValue(documentTypeEntityData, value, Nothing)
                            Case "EntityDateTime"
                                Dim value As New DocumentTypeService.EntityDateTime With {.Value = propInfo, .IsDirty = True}
                                destProperty.SetValue(documentTypeEntityData, value, Nothing)
                            Case "EntityGuid"
                                Dim value As New DocumentTypeService.EntityGuid With {.Value = propInfo, .IsDirty = True}
                                destProperty.SetValue(documentTypeEntityData, value, Nothing)
                            Case "EntityInteger"
                                Dim value As New DocumentTypeService.EntityInteger With {.Value = propInfo, .IsDirty = True}
                                destProperty.SetValue(documentTypeEntityData, value, Nothing)
                            Case "EntityString"
                                Dim value As New DocumentTypeService.EntityString With {.Value = propInfo, .IsDirty = True}
                                destProperty.SetValue(documentTypeEntityData, value, Nothing)
                        End Select
                    End If
                Next

                Return documentTypeEntityData

            Catch ex As ServiceModel.FaultException
                Throw ExceptionHelper.WrapExceptions(ex)

            Catch ex As Exception
                Throw ex
            End Try

        End Function

#End Region

    End Class

#End Region

#Region " DocumentAttachmentDataLayer "

    ''' <summary>
    ''' Class for retrieving and storing document attachment data
    ''' </summary>
    Public Class DocumentAttachmentDataLayer
        Inherits OfficeDataLayerBase

#Region " Local Declarations "

        ''' <summary>
        ''' Attachment record from the latest retrieve or save. SaveAttachment reads its ID for the
        ''' return value.
        ''' </summary>
        Private _documentAttachmentData As BrimeDor.Office.Client.Services.DocumentAttachmentService.DocumentAttachmentData
        ''' <summary>
        ''' Request and reply for the binary chunk being fetched. Its Sequence is advanced on each
        ''' pass of the download loop.
        ''' </summary>
        Private _binaryEntityData As BrimeDor.Office.Client.Services.BinaryService.BinaryData

#End Region

#Region " DataLayer"

        ''' <summary>
        ''' Uploads a file's bytes before an attachment record is saved. It is created once per
        ''' layer instance, in the constructor.
        ''' </summary>
        Private _binaryDataLayer As BinaryDataLayer

#End Region

#Region " Constructors "

        ''' <summary>
        ''' default constructor 
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' The binary layer exists from construction, so SaveAttachment can upload without
            ' further setup.
            _binaryDataLayer = New BinaryDataLayer
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Retrieve the attachment and binary data for the given attachmentID
        ''' </summary>
        ''' <param name="attachmentID">ID of the attachment</param>
        ''' <returns>
        ''' Returncs FileDetail class object 
        ''' </returns>
        Public Function Retrieve(ByVal attachmentID As Guid) As Office.OfficeModel.DocumentModel.Data.FileDetail
            ' An empty version string means no VersionNumber is put on the request.
            Return RetrieveAttachment(attachmentID, String.Empty)
        End Function

        ''' <summary>
        ''' Retrieve the attachment and binary data for the given attachmentID
        ''' </summary>
        ''' <param name="attachmentID">ID of the attachment</param>
        ''' <returns>
        ''' Returncs FileDetail class object 
        ''' </returns>
        Public Function Retrieve(ByVal attachmentID As Guid, ByVal attachmentVersionNumber As String) As Office.OfficeModel.DocumentModel.Data.FileDetail
            Return RetrieveAttachment(attachmentID, attachmentVersionNumber)
        End Function

        ''' <summary>
        '''  Get list of attachment id for the given document id.
        ''' </summary>
        ''' <param name="DocumentID">Objecte of type Guid</param>
        Public Function GetDocumentAttachments(DocumentID As Guid, Version As String) As List(Of Guid)

            ' Queries by criteria rather than by ID: the entity name plus one equality filter per
            ' property.
            Dim retrieveCriteria As New DocumentAttachmentService.RetrieveCriteria
            retrieveCriteria.EntityName = "DocumentAttachment"
            retrieveCriteria.FilterQuery = New DocumentAttachmentService.FilterQuery

            Dim queryProperties As New List(Of DocumentAttachmentService.QueryProperty)
            queryProperties.Add(New DocumentAttachmentService.QueryProperty With {.Operation = "=", _
                                                                 .PropertyName = "DocumentID", _
                                                                 .PropertyValue = DocumentID})

            ' A null, empty or whitespace Version adds no version filter, so only DocumentID
            ' restricts the set. This check also treats whitespace as missing, unlike the
            ' null-or-empty checks used for versions in the private methods.
            If Not String.IsNullOrWhiteSpace(Version) Then
                queryProperties.Add(New DocumentAttachmentService.QueryProperty With {.Operation = "=", _
                                                                 .PropertyName = "VersionNumber", _
                                                                 .PropertyValue = Version})
            End If

            retrieveCriteria.FilterQuery.Properties = queryProperties.ToArray()

            ' RetrieveSet returns a DataSet whose Entities are read as DocumentAttachmentData
            ' records.
            Dim results As DocumentAttachmentService.DataSet = DocumentAttachmentServiceUtil.RetrieveSet(retrieveCriteria)

            Dim DocumentAttachmentIDs As New List(Of Guid)

            ' Only the ID of each returned entity is kept. An empty result set yields an empty
            ' list.
            For Each documentAttachmentData As DocumentAttachmentService.DocumentAttachmentData In results.Entities
                DocumentAttachmentIDs.Add(documentAttachmentData.ID.Value)
            Next

            Return DocumentAttachmentIDs

        End Function

        ''' <summary>
        ''' Save the binary and attachment data for the given attachment
        ''' </summary>
        ''' <param name="uploadAttachment">The attachment to save</param>
        ''' <returns>
        ''' Returns Guid object 
        ''' </returns>
        Public Function Save(ByVal uploadAttachment As Office.OfficeModel.DocumentModel.Data.FileDetail, ByVal attachmentVersionNumber As String) As Guid
            Return SaveAttachment(uploadAttachment, attachmentVersionNumber)
        End Function

        ''' <summary>
        ''' Save the binary and attachment data for the given attachment
        ''' </summary>
        ''' <param name="uploadAttachment">The attachment to save</param>
        ''' <returns>
        ''' Returns Guid object 
        ''' </returns>
        Public Function Save(ByVal uploadAttachment As Office.OfficeModel.DocumentModel.Data.FileDetail) As Guid
            ' Saves without a version number, so SaveAttachment leaves VersionNumber unset.
            Return SaveAttachment(uploadAttachment, String.Empty)
        End Function

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Retrieve the attachment and binary data for the given attachmentID
        ''' </summary>
        ''' <param name="attachmentID">ID of the attachment</param>
        ''' <returns>
        ''' Returncs FileDetail class object 
        ''' </returns> 
        Private Function RetrieveAttachment(ByVal attachmentID As Guid, ByVal attachmentVersionNumber As String) As Office.OfficeModel.DocumentModel.Data.FileDetail

            ' This object is returned even when nothing is found or downloaded. Callers get an
            ' empty FileDetail rather than Nothing and must check its contents.
            Dim fileDetail As New Office.OfficeModel.DocumentModel.Data.FileDetail

            Dim seq As Integer
            Dim ms As System.IO.MemoryStream
            Dim _data As Byte()

            Try
                'Get doc attachment data
                _documentAttachmentData = New DocumentAttachmentService.DocumentAttachmentData
                With _documentAttachmentData
                    .ID = New DocumentAttachmentService.EntityGuid With {.Value = attachmentID, .IsDirty = True}
                    If Not String.IsNullOrEmpty(attachmentVersionNumber) Then
                        .VersionNumber = New DocumentAttachmentService.EntityString With {.Value = attachmentVersionNumber, .IsDirty = True}
                    End If
                    ' PrepareDownload is set on the record request before the binary chunks are
                    ' read by message ID below.
                    .PrepareDownload = New DocumentAttachmentService.EntityBoolean With {.Value = True, .IsDirty = True}
                End With
                _documentAttachmentData = DocumentAttachmentServiceUtil.Retrieve(_documentAttachmentData)

                ' An empty MessageID means there is no binary content to fetch, and the empty
                ' FileDetail is returned.
                If _documentAttachmentData IsNot Nothing AndAlso _documentAttachmentData.MessageID.Value <> Guid.Empty Then
                    seq = 0

                    'get binary data
                    _binaryEntityData = New Client.Services.BinaryService.BinaryData
                    With _binaryEntityData
                        .MessageID = New Client.Services.BinaryService.EntityGuid With {.Value = _documentAttachmentData.MessageID.Value, .IsDirty = True}
                        ' Chunks are addressed by message ID and sequence number, starting at 0.
                        .Sequence = New Client.Services.BinaryService.EntityInteger With {.Value = seq, .IsDirty = True}
                    End With

                    ms = New System.IO.MemoryStream
                    Using ms

                        'Get all the binary data portions and write them to the memory stream
                        _binaryEntityData = BinaryServiceUtil.Retrieve(_binaryEntityData)
                        _data = CType(_binaryEntityData.Data.Value, Byte())
                        ' The loop ends at the first sequence whose reply has no data. With three
                        ' chunks, sequences 0, 1 and 2 are written in order and the request for 3
                        ' ends the loop, for four service calls in all.
                        Do While _data IsNot Nothing
                            ms.Write(_data, 0, _data.Length)
                            _data = Nothing
                            seq = seq + 1
                            ' The previous reply is reused as the next request, with only its
                            ' Sequence replaced.
                            _binaryEntityData.Sequence = New Client.Services.BinaryService.EntityInteger With {.Value = seq, .IsDirty = True}
                            _binaryEntityData = BinaryServiceUtil.Retrieve(_binaryEntityData)
                            _data = CType(_binaryEntityData.Data.Value, Byte())
                        Loop

                        'Delete the data on the server
                        BinaryServiceUtil.Delete(_binaryEntityData)

                        'Position at the beginning of the data
                        ms.Seek(0L, System.IO.SeekOrigin.Begin)

                        ' Metadata is copied only when at least one byte arrived. A record with no
                        ' content yields an empty FileDetail.
                        If ms.Length > 0 Then
                            With fileDetail
                                .ID = attachmentID
                                .DocumentID = _documentAttachmentData.DocumentID.Value
                                .Filename = _documentAttachmentData.AttachmentFileName.Value
                                .FileExtension = _documentAttachmentData.AttachmentFileExtension.Value
                                ' ToArray copies the whole stream contents regardless of the
                                ' current position.
                                .Data = ms.ToArray()
                            End With
                        End If

                        ms.Close()

                    End Using

                End If

            Catch ex As ServiceModel.FaultException
                Throw ExceptionHelper.WrapExceptions(ex)

            Catch ex As Exception
                Throw ex

            End Try

            Return fileDetail

        End Function

        ''' <summary>
        ''' Store the binary and attachment data for the given attachment
        ''' </summary>
        ''' <param name="uploadAttachment">The attachment to save</param>
        ''' <returns>
        ''' Returns Guid object 
        ''' </returns> 
        Private Function SaveAttachment(ByVal uploadAttachment As Office.OfficeModel.DocumentModel.Data.FileDetail, ByVal attachmentVersionNumber As String) As Guid

            ' A Nothing attachment skips all service calls and returns Guid.Empty.
            If uploadAttachment IsNot Nothing Then

                Try
                    ' A fresh record is started on each save, so no field from an earlier retrieve
                    ' or save carries over into the request.
                    _documentAttachmentData = New DocumentAttachmentService.DocumentAttachmentData

                    'Save binary data
                    Dim binaryFileName As String = uploadAttachment.FileFullPathAndFilename

                    ' Without a file path, nothing is uploaded or saved.
                    If Not String.IsNullOrEmpty(binaryFileName) Then

                        ' The binary content goes up first. The attachment record is saved only
                        ' when the upload yields a non-empty message ID for it to point to.
                        Dim messageID As Guid = _binaryDataLayer.UploadBinaryData(binaryFileName)


                        If messageID <> Guid.Empty Then

                            'Save attachment data
                            With _documentAttachmentData
                                .DocumentID = New DocumentAttachmentService.EntityGuid With {.Value = uploadAttachment.DocumentID, .IsDirty = True}
                                .MessageID = New DocumentAttachmentService.EntityGuid With {.Value = messageID, .IsDirty = True}

                                If Not String.IsNullOrEmpty(attachmentVersionNumber) Then
                                    .VersionNumber = New DocumentAttachmentService.EntityString With {.Value = attachmentVersionNumber, .IsDirty = True}
                                End If

                                'Exiting document attachment, update ID and FileName
                                If uploadAttachment.ID <> Guid.Empty Then
                                    ' A non-empty ID makes this an update of that attachment. In
                                    ' the other branch, no ID is put on the record.
                                    .ID = New DocumentAttachmentService.EntityGuid With {.Value = uploadAttachment.ID, .IsDirty = True}
                                    .AttachmentFileName = New DocumentAttachmentService.EntityString With {.Value = uploadAttachment.Filename, .IsDirty = True}

                                    If uploadAttachment.FileExtension.StartsWith(".") Then
                                        ' A leading dot is stripped and the rest lowercased, and
                                        ' the caller's FileDetail is changed too. ".PDF" becomes
                                        ' "pdf", while "PDF" without a dot stays as it is.
                                        uploadAttachment.FileExtension = Right(uploadAttachment.FileExtension, uploadAttachment.FileExtension.Length - 1).ToLower
                                    End If

                                    .AttachmentFileExtension = New DocumentAttachmentService.EntityString With {.Value = uploadAttachment.FileExtension, .IsDirty = True}
                                Else
                                    ' New attachment: the filename and extension get the same
                                    ' handling as in the update branch, but no ID is sent.
                                    .AttachmentFileName = New DocumentAttachmentService.EntityString With {.Value = uploadAttachment.Filename, .IsDirty = True}

                                    If uploadAttachment.FileExtension.StartsWith(".") Then
                                        uploadAttachment.FileExtension = Right(uploadAttachment.FileExtension, uploadAttachment.FileExtension.Length - 1).ToLower
                                    End If

                                    .AttachmentFileExtension = New DocumentAttachmentService.EntityString With {.Value = uploadAttachment.FileExtension, .IsDirty = True}
                                End If
                            End With

                            'Save the attachment data
                            _documentAttachmentData = DocumentAttachmentServiceUtil.Save(_documentAttachmentData)

                        End If
                    End If

                Catch ex As ServiceModel.FaultException
                    Throw ExceptionHelper.WrapExceptions(ex)

                Catch ex As Exception
                    Throw ex
                End Try
            End If

            ' When the save ran, the ID comes from the record returned by the service. Without an
            ' attachment it is empty, not the ID of an earlier call.
            Return If(uploadAttachment Is Nothing, Guid.Empty, _documentAttachmentData.ID.Value)

        End Function

#End Region

    End Class

#End Region

End Namespace
