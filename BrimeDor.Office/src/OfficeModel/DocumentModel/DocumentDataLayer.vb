' Moves document records between a remote document service and the add-in's DocumentData objects,
' covering retrieval, deletion, creation, saving and validation. Every Retrieve overload funnels
' into RetrieveDocument, which edits a cached criteria record, calls the service only when a
' criterion changed, maps the result by reflection and can rebuild the body from numbered binary
' chunks. Save works the other way: it maps the caller's dirty properties onto a new record,
' uploads the body and image files first, saves the record, then saves each attachment and raises
' AfterSaveAttachment. _documentManagementData is shared: Retrieve reuses it, Delete, Save and
' Validate replace it, and OpenNew clears it while keeping its own record in
' _myDocumentManagementData. Service faults are rethrown through ExceptionHelper.WrapExceptions.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

Imports BrimeDor.Office.Client.Services.DocumentService
Imports BinaryService = BrimeDor.Office.Client.Services.BinaryService
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.Exceptions
Imports System.Reflection
Imports System.ServiceModel

Namespace OfficeModel.DocumentModel

    ''' <summary>
    ''' DataLayer Design And Naming Rules
    ''' DataLayer Reserved Methods
    ''' DataLayer Reserved Properties
    ''' DataLayer Reserved Events
    ''' Parameter Rules
    ''' </summary>
    Public Class DocumentDataLayer
        Inherits OfficeDataLayerBase


#Region " Variables "

        ''' <summary>
        ''' Uploads the body and body image files during Save; an upload that returns Guid.Empty is
        ''' treated as not stored.
        ''' </summary>
        Private _binaryDataLayer As New BinaryDataLayer

        ''' <summary>
        ''' Fetches attachment file details for the attachment Retrieve overloads and saves each
        ''' attachment after the document in Save.
        ''' </summary>
        Private _documentAttachmentDataLayer As New DocumentAttachmentDataLayer

        ''' <summary>
        ''' Current record, serving as both the criteria and the cached result of RetrieveDocument;
        ''' Delete, Save and Validate overwrite it and OpenNew sets it to Nothing, so the next
        ''' Retrieve starts from a fresh record.
        ''' </summary>
        Private _documentManagementData As DocumentManagementData
        ''' <summary>
        ''' Record kept only by OpenNew across calls; the service is asked again only when a
        ''' different document type is requested.
        ''' </summary>
        Private _myDocumentManagementData As DocumentManagementData

        ''' <summary>
        ''' Request and response for reading body chunks; each service call in RetrieveDocumentBody
        ''' replaces it.
        ''' </summary>
        Private _binaryEntityData As BinaryService.BinaryData

        ''' <summary>
        ''' Target of the entity-to-DocumentData mapping; each mapping call replaces it, so a
        ''' returned object is the same reference as this field until the next mapping.
        ''' </summary>
        Private _officeAddinDocumentData As Data.DocumentData

#End Region

#Region " Reserved : DataLayer Retrieve "

        ''' <summary>
        ''' Guid overloads pass -1 as the number so RetrieveDocument selects by ID; an empty version
        ''' string sets no version criterion, leaving any version already on the cached record in
        ''' place.
        ''' </summary>
        Public Function Retrieve(ByVal documentID As Guid, Optional ByVal includeDocumentBody As Boolean = True) As Data.DocumentData
            Return RetrieveDocument(documentID, -1, includeDocumentBody, String.Empty)
        End Function

        Public Function Retrieve(ByVal documentID As Guid, ByVal documentVersionNumber As String, Optional ByVal includeDocumentBody As Boolean = True) As Data.DocumentData
            Return RetrieveDocument(documentID, -1, includeDocumentBody, documentVersionNumber)
        End Function

        ''' <summary>
        ''' Number overloads pass Guid.Empty so the number branch of RetrieveDocument is taken.
        ''' </summary>
        Public Function Retrieve(ByVal documentNumber As Integer, Optional ByVal includeDocumentBody As Boolean = True) As Data.DocumentData
            Return RetrieveDocument(Guid.Empty, documentNumber, includeDocumentBody, String.Empty)
        End Function

        Public Function Retrieve(ByVal documentNumber As Integer, ByVal documentVersionNumber As String, Optional ByVal includeDocumentBody As Boolean = True) As Data.DocumentData
            Return RetrieveDocument(Guid.Empty, documentNumber, includeDocumentBody, documentVersionNumber)
        End Function

        ''' <summary>
        ''' Fetches the document without its body, then appends the requested attachment to its
        ''' Attachments; if the document is not found, Nothing comes back and no attachment is
        ''' fetched.
        ''' </summary>
        Public Function Retrieve(ByVal documentID As Guid, ByVal documentAttachmentID As Guid) As Data.DocumentData
            ' This local shadows the field of the same name, so the field is changed here only
            ' through the mapping inside RetrieveDocument.
            Dim _officeAddinDocumentData As Data.DocumentData = RetrieveDocument(documentID, -1, False, String.Empty)
            Return RetrieveDocumentAttachment(_officeAddinDocumentData, documentAttachmentID, String.Empty)
        End Function

        Public Function Retrieve(ByVal documentID As Guid, ByVal documentAttachmentID As Guid, ByVal documentVersionNumber As String) As Data.DocumentData
            Dim _officeAddinDocumentData As Data.DocumentData = RetrieveDocument(documentID, -1, False, documentVersionNumber)
            Return RetrieveDocumentAttachment(_officeAddinDocumentData, documentAttachmentID, documentVersionNumber)
        End Function

        Public Function Retrieve(ByVal documentNumber As Integer, ByVal documentAttachmentID As Guid) As Data.DocumentData
            Dim _officeAddinDocumentData As Data.DocumentData = RetrieveDocument(Guid.Empty, documentNumber, False, String.Empty)
            Return RetrieveDocumentAttachment(_officeAddinDocumentData, documentAttachmentID, String.Empty)
        End Function

        Public Function Retrieve(ByVal documentNumber As Integer, ByVal documentAttachmentID As Guid, ByVal documentVersionNumber As String) As Data.DocumentData
            Dim _officeAddinDocumentData As Data.DocumentData = RetrieveDocument(Guid.Empty, documentNumber, False, documentVersionNumber)
            Return RetrieveDocumentAttachment(_officeAddinDocumentData, documentAttachmentID, documentVersionNumber)
        End Function

#End Region

#Region " Private Methods : DataLayer Retrieve "

        ''' <summary>
        ''' Applies the arguments as criteria on the cached record and calls the service only when
        ''' bCriteriaModified is set; otherwise it maps the record it already holds. Example:
        ''' calling Retrieve(5) twice with the same body flag and no check-in or check-out flags
        ''' makes one service call, because on the second call the number already equals 5.
        ''' </summary>
        Private Function RetrieveDocument(ByVal documentID As Guid, ByVal documentNumber As Integer, ByVal includeDocumentBody As Boolean, ByVal documentVersionNumber As String) As Data.DocumentData
            Dim bCriteriaModified As Boolean '//If at least one criterion has been modified, the latest version should be retrieved

            Try
                '//Sets criterai
                If _documentManagementData Is Nothing Then _documentManagementData = New DocumentManagementData
                ' An ID wins over a number; when selecting by ID, the number already on the cached
                ' record stays as it is.
                If documentID <> Guid.Empty Then
                    _documentManagementData.ID = New EntityGuid With {.Value = documentID, .IsDirty = True}
                    '//Sets the criterion modified flag
                    bCriteriaModified = True
                ElseIf documentNumber > -1 AndAlso _documentManagementData.DocumentNumber.Value <> documentNumber Then
                    '//BO ID should be emptied cause it could be present from the previous call 
                    _documentManagementData.ID = New EntityGuid With {.Value = Guid.Empty, .IsDirty = True}
                    ' The number is applied only when it differs from the cached one; a repeated
                    ' number skips this branch and reaches the next test.
                    _documentManagementData.DocumentNumber = New EntityInteger With {.Value = documentNumber, .IsDirty = True}
                    '//Sets the criterion modified flag
                    bCriteriaModified = True
                ElseIf documentID = Guid.Empty AndAlso documentNumber < 1 Then
                    ' Reached only when no ID is given and the number is -1 or less or equals the
                    ' cached one. Numbers below 1 return Nothing; a repeated number of 1 or more
                    ' falls through and may reuse the cached record.
                    Return Nothing
                End If

                ' A record that allows check-out or check-in forces a service call on every
                ' retrieve, even when no criterion changed.
                If _documentManagementData.AllowToCheckOut.Value OrElse _documentManagementData.AllowToCheckIn.Value Then bCriteriaModified = True

                ' The body flag counts as a criterion, so switching between with and without body
                ' fetches the record again.
                If _documentManagementData.IncludeDocumentBody.Value <> includeDocumentBody Then
                    _documentManagementData.IncludeDocumentBody = New EntityBoolean With {.Value = includeDocumentBody, .IsDirty = True}
                    bCriteriaModified = True
                End If

                ' A null or empty version leaves the current version criterion untouched; a
                ' different one replaces it and forces a fetch.
                If Not String.IsNullOrEmpty(documentVersionNumber) Then
                    '//The previous BO instance could contain a version number so it can be reused
                    If _documentManagementData.VersionToDealWith.Value <> documentVersionNumber Then
                        _documentManagementData.VersionToDealWith = New EntityString With {.Value = documentVersionNumber, .IsDirty = True}
                        bCriteriaModified = True
                    End If
                End If

                If bCriteriaModified Then
                    ' The record the service returns becomes the cache for the next call; if it is
                    ' Nothing, this call returns Nothing and the next call starts from a new
                    ' record.
                    _documentManagementData = DocumentServiceUtil.Retrieve(_documentManagementData)
                End If

                If _documentManagementData IsNot Nothing Then
                    ' Mapping builds a new DocumentData held in the _officeAddinDocumentData field
                    ' and returns it.
                    Dim _oaDocumentData As Data.DocumentData = MapValueFromDocumentEntityDataToOADocumentData(_documentManagementData)
                    If includeDocumentBody Then
                        ' The body is loaded only when requested and the record carries a
                        ' non-empty message ID; otherwise DocumentBody keeps whatever the mapping
                        ' set.
                        If _documentManagementData.BodyMessageID.Value <> Guid.Empty Then
                            _oaDocumentData.DocumentBody = RetrieveDocumentBody(_documentManagementData.BodyMessageID.Value)
                        End If
                    End If
                    Return _oaDocumentData
                End If

            Catch ex As FaultException
                ' Service faults are converted by ExceptionHelper.WrapExceptions; any other
                ' exception is thrown again.
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

            Return Nothing

        End Function

        '//RetrieveSubEntities
        Private Function RetrieveDocumentBody(ByVal bodyMessageID As Guid) As Data.FileDetail

            ' Returned even when nothing is loaded, so callers get an empty FileDetail with no
            ' Data rather than Nothing.
            Dim fileDetail As New Data.FileDetail
            Dim sequenceNumber As Integer
            Dim ms As MemoryStream
            Dim buffer As Byte()

            Try
                '//Tries to load the body
                If bodyMessageID <> Guid.Empty Then

                    ' The body is stored as binary chunks keyed by message ID and a sequence
                    ' number that starts at 0.
                    _binaryEntityData = New BinaryService.BinaryData
                    _binaryEntityData.MessageID = New BinaryService.EntityGuid With {.Value = bodyMessageID, .IsDirty = True}
                    sequenceNumber = 0
                    _binaryEntityData = New BinaryService.BinaryData
                    _binaryEntityData.MessageID = New BinaryService.EntityGuid With {.Value = bodyMessageID, .IsDirty = True}
                    _binaryEntityData.Sequence = New BinaryService.EntityInteger With {.Value = sequenceNumber, .IsDirty = True}
                    ms = New MemoryStream
                    Using ms
                        ' The first request fetches chunk 0; each later request reuses the
                        ' returned record with the sequence raised by one.
                        _binaryEntityData = BinaryServiceUtil.Retrieve(_binaryEntityData)
                        buffer = DirectCast(_binaryEntityData.Data.Value, Byte())
                        ' Chunks are appended in sequence order until a response carries no data.
                        ' Example: chunks of 4096, 4096 and 100 bytes, with request 3 returning no
                        ' data, give a 8292-byte body after four service calls.
                        While Not buffer Is Nothing
                            ms.Write(buffer, 0, buffer.Length)
                            buffer = Nothing
                            sequenceNumber = sequenceNumber + 1
                            _binaryEntityData.Sequence = New BinaryService.EntityInteger With {.Value = sequenceNumber, .IsDirty = True}
                            _binaryEntityData = BinaryServiceUtil.Retrieve(_binaryEntityData)
                            buffer = DirectCast(_binaryEntityData.Data.Value, Byte())
                        End While
                        ms.Seek(0, IO.SeekOrigin.Begin)
                        ' Data and the fixed .html extension are set only when at least one byte
                        ' arrived.
                        If ms.Length > 0 Then
                            With fileDetail
                                .FileExtension = ".html"
                                .Data = ms.ToArray()
                            End With
                        End If
                        ms.Close()
                    End Using
                End If

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

            Return fileDetail

        End Function

        ''' <summary>
        ''' Adds one attachment to the given document and returns that same object; with a Nothing
        ''' document it returns Nothing without calling the attachment layer.
        ''' </summary>
        Private Function RetrieveDocumentAttachment(ByVal documentData As Data.DocumentData, ByVal attachmentID As Guid, ByVal attachmentVersionNumber As String) As Data.DocumentData

            If documentData IsNot Nothing Then
                Try
                    Dim _oaFileDetail As Data.FileDetail = Nothing
                    ' A version number selects the versioned attachment lookup; null or empty uses
                    ' the plain one.
                    If Not String.IsNullOrEmpty(attachmentVersionNumber) Then
                        _oaFileDetail = _documentAttachmentDataLayer.Retrieve(attachmentID, attachmentVersionNumber)
                    Else
                        _oaFileDetail = _documentAttachmentDataLayer.Retrieve(attachmentID)
                    End If
                    ' The attachment is added only when its ID is not empty, and
                    ' documentData.Attachments must already exist.
                    If _oaFileDetail.ID <> Guid.Empty Then
                        documentData.Attachments.Add(_oaFileDetail)
                    End If

                Catch ex As FaultException
                    Throw ExceptionHelper.WrapExceptions(ex)
                Catch ex As Exception
                    Throw ex
                End Try
            End If

            Return documentData

        End Function

#End Region

#Region " Reserved : DataLayer Delete "

        ''' <summary>
        ''' The Delete overloads mirror the Retrieve ones: -1 for the number when deleting by ID,
        ''' Guid.Empty when deleting by number.
        ''' </summary>
        Public Function Delete(ByVal documentID As Guid) As Boolean
            Return DeleteDocument(documentID, -1, String.Empty)
        End Function

        Public Function Delete(ByVal documentID As Guid, ByVal documentVersionNumber As String) As Boolean
            Return DeleteDocument(documentID, -1, documentVersionNumber)
        End Function

        Public Function Delete(ByVal documentNumber As Integer) As Boolean
            Return DeleteDocument(Guid.Empty, documentNumber, String.Empty)
        End Function

        Public Function Delete(ByVal documentNumber As Integer, ByVal documentVersionNumber As String) As Boolean
            Return DeleteDocument(Guid.Empty, documentNumber, documentVersionNumber)
        End Function


        ''' <summary>
        ''' Unlike RetrieveDocument, always starts from a new record, so cached criteria are dropped
        ''' and the service's Delete result is returned directly.
        ''' </summary>
        Private Function DeleteDocument(ByVal documentID As Guid, ByVal documentNumber As Integer, ByVal documentVersionNumber As String) As Boolean
            Try
                '//Sets criterai
                _documentManagementData = New DocumentManagementData
                ' ID takes precedence; with an empty ID and a number of -1 or less, the record
                ' sent carries no identifying criterion.
                If documentID <> Guid.Empty Then
                    _documentManagementData.ID = New EntityGuid With {.Value = documentID, .IsDirty = True}
                ElseIf documentNumber > -1 Then
                    _documentManagementData.DocumentNumber = New EntityInteger With {.Value = documentNumber, .IsDirty = True}
                End If

                If Not String.IsNullOrEmpty(documentVersionNumber) Then
                    _documentManagementData.VersionToDealWith = New EntityString With {.Value = documentVersionNumber, .IsDirty = True}
                End If

                Return DocumentServiceUtil.Delete(_documentManagementData)

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

#End Region

#Region " Reserved : DataLayer OpenNew "

        ''' <summary>
        ''' Reuses the kept record and calls the service only when the requested type differs from
        ''' the one it holds. Example: OpenNew(3) twice makes one service call, and the second call
        ''' maps the same kept record again.
        ''' </summary>
        Public Function OpenNew(ByVal documentType As Integer) As Data.DocumentData

            Try
                If _myDocumentManagementData Is Nothing Then
                    _myDocumentManagementData = New DocumentManagementData
                End If
                If Not String.IsNullOrEmpty(documentType) Then
                    ' The type is replaced before the call, so it is sent to the service as a
                    ' dirty criterion.
                    If _myDocumentManagementData.Type.Value <> documentType Then
                        _myDocumentManagementData.Type = New EntityInteger With {.Value = documentType, .IsDirty = True}
                        _myDocumentManagementData = DocumentServiceUtil.OpenNew(_myDocumentManagementData)
                    End If
                End If
                ' The opened record is not made the current one, so a later Retrieve, which sets its
                ' criteria on the current record, leaves the kept record as it is.
                _documentManagementData = Nothing
                ' Each call maps into a new DocumentData, so repeated calls return separate
                ' objects built from the same kept record.
                Return MapValueFromDocumentEntityDataToOADocumentData(_myDocumentManagementData)

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

        End Function

#End Region

#Region " Reserved : DataLayer Save "

        ''' <summary>
        ''' Uploads body files, saves the record, then saves attachments; the record the service
        ''' returns becomes the current cached one.
        ''' </summary>
        Public Function Save(ByVal data As Data.DocumentData) As Data.DocumentData

            Dim bodyImageID As Guid
            Dim documentBodyImage As Data.DocumentBodyImage
            Dim documentBodyImageFile As Data.FileDetail
            Dim valueAsStr As String

            Try
                ' Only the caller's dirty properties reach the new record, as decided by the
                ' reverse mapping.
                _documentManagementData = MapValueFromOADocumentDataToDocumentEntityData(data)
                If data.DocumentBody IsNot Nothing AndAlso Not String.IsNullOrEmpty(data.DocumentBody.FileFullPathAndFilename) Then
                    ' Body images are handled only when the body upload returned a non-empty ID.
                    bodyImageID = _binaryDataLayer.UploadBinaryData(data.DocumentBody.FileFullPathAndFilename)
                    If bodyImageID <> Guid.Empty Then
                        _documentManagementData.BodyMessageID = New EntityGuid With {.Value = bodyImageID, .IsDirty = True}

                        '//If there is any body image, we should save these, first of all
                        If data.DocumentBodyImages IsNot Nothing AndAlso data.DocumentBodyImages.Count > 0 Then
                            documentBodyImage = New BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentBodyImage
                            ' Each image is uploaded; those with an empty ID are left out, and the
                            ' returned IDs are written back into the caller's FileDetail objects.
                            For Each documentBodyImageFile In data.DocumentBodyImages
                                bodyImageID = _binaryDataLayer.UploadBinaryData(documentBodyImageFile.FileFullPathAndFilename)
                                If bodyImageID <> Guid.Empty Then
                                    documentBodyImageFile.MessageID = bodyImageID
                                    documentBodyImage.Images.Add(documentBodyImageFile)
                                End If
                            Next
                            If documentBodyImage IsNot Nothing AndAlso documentBodyImage.Images.Count > 0 Then
                                ' The surviving image list is serialized to a UTF-8 XML string and
                                ' stored in the record's Images field.
                                Dim xmlSerializer As New XmlSerializer(GetType(BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentBodyImage))
                                Dim ms As New MemoryStream
                                Dim xw As New XmlTextWriter(ms, System.Text.Encoding.UTF8)
                                xmlSerializer.Serialize(xw, documentBodyImage)
                                ' Rewinding to the start lets the reader return the whole
                                ' serialized document.
                                ms.Seek(0, IO.SeekOrigin.Begin)
                                valueAsStr = New StreamReader(ms).ReadToEnd
                                xw.Close()
                                If valueAsStr.Length > 0 Then
                                    _documentManagementData.Images = New EntityString With {.Value = valueAsStr, .IsDirty = True}
                                End If
                            End If
                        End If
                    End If
                End If

                ' Mapping onto a clone of the caller's data keeps the caller's values for
                ' properties the saved record does not supply.
                _documentManagementData = DocumentServiceUtil.Save(_documentManagementData)
                Dim _oaDocumentData As Data.DocumentData = MapValueFromDocumentEntityDataToOADocumentData(_documentManagementData, data)

                ' Attachments are saved only when the service returned a record with an ID. Each
                ' gets that document ID and the saved version, its new ID is written back into the
                ' caller's object, and the event fires once per attachment.
                If _documentManagementData.ID.Value <> Guid.Empty AndAlso data.Attachments IsNot Nothing AndAlso data.Attachments.Count > 0 Then
                    For Each fileDetail As Data.FileDetail In data.Attachments
                        fileDetail.DocumentID = _documentManagementData.ID.Value
                        fileDetail.ID = _documentAttachmentDataLayer.Save(fileDetail, _documentManagementData.Version.Value)
                        Dim args As New AfterSaveAttachmentEventArguments(data.InstanceId, _oaDocumentData, fileDetail)
                        RaiseEvent AfterSaveAttachment(args)
                    Next
                End If

                Return _oaDocumentData

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

        End Function

#End Region

#Region " Reserved : DataLayer Validate "

        ''' <summary>
        ''' Returns True whenever the service call does not throw, so failures are reported only
        ''' through exceptions; the mapping runs before the Try and relies on its own handler.
        ''' </summary>
        Public Function Validate(ByVal data As Data.DocumentData) As Boolean

            _documentManagementData = MapValueFromOADocumentDataToDocumentEntityData(data)

            Try

                DocumentServiceUtil.Validate(_documentManagementData)

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

            Return True

        End Function

#End Region

#Region " Mapping "

        ''' <summary>
        ''' Starts from a new DocumentData rather than a copy of an existing one.
        ''' </summary>
        Public Function MapValueFromDocumentEntityDataToOADocumentData(ByVal DocumentEntityData As DocumentManagementData) As Data.DocumentData

            Try
                Return MapValueFromDocumentEntityDataToOADocumentData(DocumentEntityData, Nothing)

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Returns the DocumentData instance
        ''' </summary>
        Public Function MapValueFromDocumentEntityDataToOADocumentData(ByVal documentEntityData As DocumentManagementData, ByVal officeAddinDocumentData As Data.DocumentData) As Data.DocumentData

            ' Copies the Value of every public property on the entity record to the DocumentData
            ' property of the same name; unmatched names are skipped. Every matched entity
            ' property must be non-Nothing, because its Value is read late-bound.
            If documentEntityData Is Nothing Then Return Nothing

            Try
                Dim aryBOProperties(), _oaDocumentDataProperty As PropertyInfo
                Dim _oaProperty As PropertyInfo
                aryBOProperties = documentEntityData.GetType.GetProperties(BindingFlags.Instance Or BindingFlags.Public)
                If officeAddinDocumentData Is Nothing Then
                    _officeAddinDocumentData = New Data.DocumentData
                Else
                    ' When a base object is given, the mapping writes into its Clone rather than
                    ' the object itself.
                    _officeAddinDocumentData = DirectCast(officeAddinDocumentData.Clone(), Data.DocumentData)
                End If
                For Each _oaDocumentDataProperty In aryBOProperties
                    _oaProperty = _officeAddinDocumentData.GetType.GetProperty(_oaDocumentDataProperty.Name, BindingFlags.Instance Or BindingFlags.Public)
                    If _oaProperty IsNot Nothing Then
                        ' A Byte value for MailConversationIndex is converted with CStr; every
                        ' other value is set as it is, so its type must fit the target property or
                        ' SetValue throws.
                        If _oaProperty.Name = "MailConversationIndex" AndAlso TypeOf _oaDocumentDataProperty.GetValue(documentEntityData, Nothing).value Is Byte Then
                            _oaProperty.SetValue(_officeAddinDocumentData, CStr(_oaDocumentDataProperty.GetValue(documentEntityData, Nothing).value), Nothing)
                        Else
                            _oaProperty.SetValue(_officeAddinDocumentData, _oaDocumentDataProperty.GetValue(documentEntityData, Nothing).value, Nothing)
                        End If
                    End If
                Next

                Return _officeAddinDocumentData

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Builds a new record from only the names in ToDirtyPropertyNameList and marks each
        ''' wrapper dirty; names missing on the record, or with a wrapper type not listed below, are
        ''' skipped.
        ''' </summary>
        Public Function MapValueFromOADocumentDataToDocumentEntityData(ByVal officeAddinDocumentData As Data.DocumentData) As DocumentManagementData

            If officeAddinDocumentData Is Nothing Then Return Nothing

            Try
                Dim documentEntityData As New DocumentManagementData()
                Dim pBO As PropertyInfo
                Dim oTypeInstance As Type
                Dim vtType As Object
                Dim pValueTypeName As String

                For Each datapropertyName As String In officeAddinDocumentData.ToDirtyPropertyNameList
                    pBO = documentEntityData.GetType.GetProperty(datapropertyName, BindingFlags.Instance Or BindingFlags.Public)
                    oTypeInstance = officeAddinDocumentData.GetType
                    ' Each dirty name must be a public property of DocumentData, since GetProperty
                    ' is used here without a null check.
                    vtType = oTypeInstance.GetProperty(datapropertyName).GetValue(officeAddinDocumentData, Nothing)
                    If pBO IsNot Nothing Then
                        pValueTypeName = pBO.PropertyType.Name
                        ' CBool and CDate turn a Nothing value into False or the minimum date.
                        If pValueTypeName = "EntityBoolean" Then
                            pBO.SetValue(documentEntityData, New EntityBoolean With {.Value = CBool(vtType), .IsDirty = True}, Nothing)

                        ElseIf pValueTypeName = "EntityDateTime" Then
                            pBO.SetValue(documentEntityData, New EntityDateTime With {.Value = CDate(vtType), .IsDirty = True}, Nothing)

                        ElseIf pValueTypeName = "EntityGuid" Then
                            ' A Nothing value becomes Guid.Empty.
                            pBO.SetValue(documentEntityData, New EntityGuid With {.Value = If(vtType Is Nothing, Nothing, CType(vtType, Guid)), .IsDirty = True}, Nothing)

                        ElseIf pValueTypeName = "EntityInteger" Then
                            ' CInt(Nothing) gives 0, so the IsNothing flag from MetadataProperties
                            ' is what tells an unset integer from a real 0.
                            pBO.SetValue(documentEntityData, New EntityInteger With {.Value = CInt(vtType), .IsDirty = True, .IsNothing = officeAddinDocumentData.MetadataProperties(datapropertyName).IsNothing}, Nothing)

                        ElseIf pValueTypeName = "EntityString" Then
                            pBO.SetValue(documentEntityData, New EntityString With {.Value = CStr(vtType), .IsDirty = True}, Nothing)

                        ElseIf pValueTypeName = "EntityObject" Then
                            pBO.SetValue(documentEntityData, New EntityObject With {.Value = vtType, .IsDirty = True}, Nothing)

                        End If
                    End If
                Next

                Return documentEntityData

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try

        End Function

#End Region

#Region " Events "

        ''' <summary>
        ''' Raised in Save once per attachment, after the attachment's new ID has been written back.
        ''' </summary>
        Public Event AfterSaveAttachment(args As AfterSaveAttachmentEventArguments)

#End Region

    End Class

End Namespace
