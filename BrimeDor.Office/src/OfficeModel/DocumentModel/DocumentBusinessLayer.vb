Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data

Namespace OfficeModel.DocumentModel
    ''' <summary>
    ''' Every member is Shared, and the shared constructor creates the data layers once, so all
    ''' callers in the process use the same data-layer instances.
    ''' </summary>
    Public NotInheritable Class DocumentBusinessLayer
        Inherits OfficeBusinessLayerBase

#Region " Fields "

        Private Shared _instance As DocumentBusinessLayer
        Private Shared _documentDataLayer As DocumentDataLayer
        Private Shared _documentTypeDataLayer As DocumentTypeDataLayer
        Private Shared _documentAttachmentDataLayer As DocumentAttachmentDataLayer
        Shared _initialized As Boolean

#End Region

#Region " Constructor "

        ''' <summary>
        ''' The runtime runs this once, before any Shared member is first used. Attaching the
        ''' handler here means attachment saves reported by the document data layer reach
        ''' AfterSaveAttachment subscribers without any setup call.
        ''' </summary>
        Shared Sub New()
            If Not _initialized Then
                _instance = New DocumentBusinessLayer()
                _documentDataLayer = New DocumentDataLayer
                _documentTypeDataLayer = New DocumentTypeDataLayer
                _documentAttachmentDataLayer = New DocumentAttachmentDataLayer
                ' This handler is never detached in this class, so the relay stays active as long
                ' as _documentDataLayer exists.
                AddHandler _documentDataLayer.AfterSaveAttachment, AddressOf OnAfterSaveAttachment

                _initialized = True
            End If

        End Sub

#End Region
        ''' <summary>
        ''' Nothing passes through unchanged. Otherwise the same instance is changed in place and
        ''' returned.
        ''' </summary>
        Private Shared Function InternalPostProcessing(ByVal data As DocumentData) As DocumentData
            ' Check the data content
            If data Is Nothing Then
                Return Nothing
            End If

            ' This is False only when the id is empty and the number is 0, so either identifier
            ' alone counts as saved. Example: empty id with number 42 gives True, and empty id
            ' with number 0 gives False.
            data.IsSavedToSynergy = (Not (data.ID.Equals(Guid.Empty) AndAlso data.DocumentNumber = 0))

            Return data
        End Function

#Region " Document Methods "

        ''' <summary>
        ''' Unlike the retrieve methods below, this result skips InternalPostProcessing, so
        ''' IsSavedToSynergy keeps whatever the data layer set.
        ''' </summary>
        Public Shared Function RetrieveNewDocumentWithDefaults(ByVal documentType As Integer) As DocumentData
            Return _documentDataLayer.OpenNew(documentType)
        End Function

        ''' <summary>
        ''' Get a document data from the server.
        ''' </summary>
        ''' <param name="documentId">document id</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveDocumentByDocumentId(ByVal documentId As Guid) As DocumentData
            ' Passing 0 as the number makes the id the lookup key. An empty version string is
            ' passed when no version is given.
            Return InternalRetrieveDocument(documentId, 0, Nothing, False, String.Empty)
        End Function


        ''' <summary>
        ''' Get a document version data from the server with a specified version number.
        ''' </summary>
        ''' <param name="documentId">document id</param>
        ''' <param name="documentVersionNumber">document version</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveDocumentByDocumentId(ByVal documentId As Guid, _
                                                            ByVal documentVersionNumber As String) As DocumentData
            Return InternalRetrieveDocument(documentId, 0, Nothing, False, documentVersionNumber)
        End Function

        ''' <summary>
        ''' Get a document data (with body) from the server.
        ''' </summary>
        ''' <param name="documentId">document id</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveDocumentByDocumentIdWithBody(ByVal documentId As Guid) As DocumentData
            Return InternalRetrieveDocument(documentId, 0, Nothing, True, String.Empty)
        End Function

        ''' <summary>
        ''' Get a document version data (with body) from the server with a specified version number.
        ''' </summary>
        ''' <param name="documentId">document id</param>
        ''' <param name="documentVersionNumber">document version</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveDocumentByDocumentIdWithBody(ByVal documentId As Guid, _
                                                                    ByVal documentVersionNumber As String) As DocumentData
            Return InternalRetrieveDocument(documentId, 0, Nothing, True, documentVersionNumber)
        End Function

        ''' <summary>
        ''' Get a attachment document data from the server.
        ''' </summary>
        ''' <param name="documentId">document id (parent)</param>
        ''' <param name="attachmentId">document id (attachment)</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveAttachmentDocumentByDocumentId(ByVal documentId As Guid, _
                                                                      ByVal attachmentId As Guid) As DocumentData
            ' This overload always asks for the body (True).
            Return InternalRetrieveDocument(documentId, 0, attachmentId, True, String.Empty)
        End Function

        ''' <summary>
        ''' Get a document version data of a attachment document from the server with a specified version number.
        ''' </summary>
        ''' <param name="documentId">document id (parent)</param>
        ''' <param name="attachmentId">document id (attachment)</param>
        ''' <param name="documentVersionNumber">document version</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveAttachmentDocumentByDocumentId(ByVal documentId As Guid, _
                                                                      ByVal attachmentId As Guid, _
                                                                      ByVal documentVersionNumber As String) As DocumentData
            Return InternalRetrieveDocument(documentId, 0, attachmentId, True, documentVersionNumber)
        End Function

        ''' <summary>
        ''' Get a document data from the server.
        ''' </summary>
        ''' <param name="documentNumber">docId</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveDocumentByDocumentNumber(ByVal documentNumber As Integer) As DocumentData
            Return InternalRetrieveDocument(Guid.Empty, documentNumber, Nothing, False, String.Empty)
        End Function

        ''' <summary>
        ''' Get a document version data from the server with a specified version number.
        ''' </summary>
        ''' <param name="documentNumber">docId</param>
        ''' <param name="documentVersionNumber">docVer</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveDocumentByDocumentNumber(ByVal documentNumber As Integer, _
                                                                    ByVal documentVersionNumber As String) As DocumentData
            Return InternalRetrieveDocument(Guid.Empty, documentNumber, Nothing, False, documentVersionNumber)
        End Function

        ''' <summary>
        ''' Get a document data (with body) from the server.
        ''' </summary>
        ''' <param name="documentNumber">docId</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveDocumentByDocumentNumberWithBody(ByVal documentNumber As Integer) As DocumentData
            Return InternalRetrieveDocument(Guid.Empty, documentNumber, Nothing, True, String.Empty)
        End Function

        ''' <summary>
        ''' Get a document version data (with body) from the server with a specified version number.
        ''' </summary>
        ''' <param name="documentNumber">docId</param>
        ''' <param name="documentVersionNumber">docVer</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveDocumentByDocumentNumberWithBody(ByVal documentNumber As Integer, _
                                                                    ByVal documentVersionNumber As String) As DocumentData
            Return InternalRetrieveDocument(Guid.Empty, documentNumber, Nothing, True, documentVersionNumber)
        End Function

        ''' <summary>
        ''' Get a attachment document data from the server.
        ''' </summary>
        ''' <param name="documentNumber">parent docId</param>
        ''' <param name="attachmentId">attachment id</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveAttachmentDocumentByDocumentNumber(ByVal documentNumber As Integer, _
                                                                    ByVal attachmentId As Guid) As DocumentData
            Return InternalRetrieveDocument(Guid.Empty, documentNumber, attachmentId, False, String.Empty)
        End Function

        ''' <summary>
        ''' Get a document version data of a attachment  document from the server with a specified version number.
        ''' </summary>
        ''' <param name="documentNumber">parent docId</param>
        ''' <param name="attachmentId">attachment id</param>
        ''' <param name="documentVersionNumber">docVer</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function RetrieveAttachmentDocumentByDocumentNumber(ByVal documentNumber As Integer, _
                                                                    ByVal attachmentId As Guid, _
                                                                    ByVal documentVersionNumber As String) As DocumentData
            Return InternalRetrieveDocument(Guid.Empty, documentNumber, attachmentId, False, documentVersionNumber)
        End Function


        ''' <summary>
        ''' Get the document data with the filter condition provided from the server.
        ''' </summary>
        ''' <param name="documentId">document id</param>
        ''' <param name="documentNumber">docId</param>
        ''' <param name="attachmentId">attachment id</param>
        ''' <param name="includeAttachmentDocumentBody">whether to include the document body</param>
        ''' <param name="documentVersionNumber">docVer</param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Private Shared Function InternalRetrieveDocument(ByVal documentId As Guid, _
                                                    ByVal documentNumber As Integer, _
                                                    ByVal attachmentId As Guid, _
                                                    ByVal includeAttachmentDocumentBody As Boolean, _
                                                    ByVal documentVersionNumber As String) As DocumentData
            ' Initialization data
            Dim data As New DocumentData

            ' Check for the document identifiers: either documentId or documentNumber is mandatory
            If documentId.Equals(Guid.Empty) AndAlso documentNumber <= 0 Then
                ' A number of 0 or below counts as missing, so this throws only when neither a
                ' usable id nor a positive number is given.
                Throw New ArgumentNullException("documentId & documentNumber")
            End If

            ' Check whether to return the attachment document
            If Not attachmentId.Equals(Guid.Empty) Then
                ' The id wins when both identifiers are given. The number is used only when the id
                ' is empty.
                If Not documentId.Equals(Guid.Empty) Then
                    ' includeAttachmentDocumentBody is not passed to the data layer on the
                    ' attachment path.
                    data = _documentDataLayer.Retrieve(documentId, attachmentId, documentVersionNumber)
                ElseIf documentNumber > 0 Then
                    data = _documentDataLayer.Retrieve(documentNumber, attachmentId, documentVersionNumber)
                End If
            Else
                ' Retrieve the document data without attachments
                If Not documentId.Equals(Guid.Empty) Then
                    data = _documentDataLayer.Retrieve(documentId, documentVersionNumber, includeAttachmentDocumentBody)
                ElseIf documentNumber > 0 Then
                    data = _documentDataLayer.Retrieve(documentNumber, documentVersionNumber, includeAttachmentDocumentBody)
                End If
            End If

            ' Process the retrieved document data
            data = InternalPostProcessing(data)

            Return data
        End Function

        ''' <summary>
        ''' Get the attachment data from the server.
        ''' </summary>
        ''' <param name="attachmentID"></param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Private Shared Function InternalRetrieveAttachmentByID(ByVal attachmentID As Guid) As FileDetail
            ' Check for the attachment identifier: mandatory
            If attachmentID.Equals(Guid.Empty) Then
                ' An empty Guid is rejected before any server call.
                Throw New ArgumentNullException("attachmentID")
            End If
            Return _documentAttachmentDataLayer.Retrieve(attachmentID)
        End Function

        Public Shared Function SaveDocument(ByVal data As DocumentData) As DocumentData
            ' This saves in place. IsSaveNewVersion is not forced, but a True already set on data
            ' still applies.
            Return InternalSaveDocument(data, False)
        End Function

        Public Shared Function SaveAsNewDocument(ByVal data As DocumentData) As DocumentData
            Return InternalSaveNewDocument(data)
        End Function

        Public Shared Function SaveAsNewDocumentWithVersion(ByVal data As DocumentData) As DocumentData
            ' This needs an existing id and number because it goes through InternalSaveDocument.
            ' Only IsSaveNewVersion is forced on.
            Return InternalSaveDocument(data, True)
        End Function

        Public Shared Function SaveAsNewDocumentWithUserDefinedVersion(ByVal data As DocumentData) As DocumentData
            ' The user-defined version must be set by the caller. Null or empty is rejected before
            ' anything is sent.
            If String.IsNullOrEmpty(data.VersionToDealWith) Then
                Throw New ArgumentNullException("DocumentData.VersionToDealWith")
            End If
            Return InternalSaveDocument(data, True)
        End Function

        ''' <summary>
        ''' The Type check runs before ResetAsNewDocument, so a rejected call leaves the caller's
        ''' object untouched.
        ''' </summary>
        Private Shared Function InternalSaveNewDocument(ByVal data As DocumentData) As DocumentData
            ' Check the data faulty
            If data.Type <= 0 Then
                Throw New ArgumentOutOfRangeException("DocumentData.Type")
            End If

            ' Reset the data as a new document
            data.ResetAsNewDocument()

            ' Save the document data
            Dim resultData As DocumentData
            ' Check whether to create the document as a new one with or without version
            Select Case data.VersionType
                ' For version type "S" the save is flagged as a new version and VersionToDealWith
                ' is left as it is.
                Case "S"
                    data.IsSaveNewVersion = True
                Case Else
                    ' Any other type copies Version into VersionToDealWith. A null or empty
                    ' Version leaves VersionToDealWith unchanged.
                    If Not String.IsNullOrEmpty(data.Version) AndAlso data.Version.Length > 0 Then
                        data.VersionToDealWith = data.Version
                    End If
            End Select

            ' By now the caller's object has already been reset and changed. If Save throws, it
            ' stays in that state.
            resultData = _documentDataLayer.Save(data)

            ' Process the saved document data
            resultData = InternalPostProcessing(resultData)

            Return resultData
        End Function

        ''' <summary>
        ''' Saving here requires both a non-empty id and a positive number, whereas retrieve, delete
        ''' and check-in accept either one.
        ''' </summary>
        Private Shared Function InternalSaveDocument(ByVal data As DocumentData, _
                                                ByVal createAsNewDocument As Boolean) As DocumentData
            ' Check the data faulty
            If data.ID.Equals(Guid.Empty) OrElse data.DocumentNumber <= 0 Then
                Throw New ArgumentNullException("DocumentData.ID & DocumentData.DocumentNumber")
            End If

            ' Check whether to create the document as a new one
            If createAsNewDocument Then
                ' This flag is only ever set here, never cleared. A True left on data from an
                ' earlier call stays in effect when createAsNewDocument is False.
                data.IsSaveNewVersion = True
            End If

            ' Save the document data
            Dim resultData As DocumentData
            resultData = _documentDataLayer.Save(data)

            ' Process the saved document data
            resultData = InternalPostProcessing(resultData)

            Return resultData
        End Function

        ''' <summary>
        ''' Handlers on this Shared event stay referenced by the class until removed, so subscribers
        ''' must detach with RemoveHandler to be released.
        ''' </summary>
        Public Delegate Sub AfterSaveAttachmentEventHandler(ByVal args As AfterSaveAttachmentEventArguments)
        Public Shared Event AfterSaveAttachment As AfterSaveAttachmentEventHandler
        Private Shared Sub OnAfterSaveAttachment(ByVal args As AfterSaveAttachmentEventArguments)
            ' This relays the data layer's arguments unchanged. RaiseEvent does nothing when no
            ' handler is attached.
            RaiseEvent AfterSaveAttachment(args)
        End Sub

        ''' <summary>
        ''' Check in the document on the server
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Public Shared Function CheckInDocument(ByVal data As DocumentData) As DocumentData
            ' Check the data faulty
            If data.ID.Equals(Guid.Empty) AndAlso data.DocumentNumber <= 0 Then
                ' Either identifier is enough here. The number must be positive.
                Throw New ArgumentNullException("DocumentData.ID & DocumentData.DocumentNumber")
            End If

            ' The mode is set on the caller's own instance, so it stays CheckIn on that object
            ' even if Save throws.
            data.CheckInOutMode = Common.CheckInOutMode.CheckIn

            ' The server result is returned without InternalPostProcessing, so IsSavedToSynergy is
            ' not recomputed.
            data = _documentDataLayer.Save(data)

            Return data
        End Function

        Public Shared Function CheckOutDocument(ByVal data As DocumentData) As DocumentData
            ' Check the data faulty
            If data.ID.Equals(Guid.Empty) AndAlso data.DocumentNumber <= 0 Then
                ' Either identifier is enough here, as in CheckInDocument.
                Throw New ArgumentNullException("data.ID & data.DocumentNumber")
            End If

            ' Check out the document on the server
            Dim checkOutData As DocumentData = DirectCast(data.Clone(), DocumentData)

            ' Working on a clone keeps the caller's VersionToDealWith and CheckInOutMode as they
            ' were. The checkout targets the version currently held in Version.
            checkOutData.VersionToDealWith = checkOutData.Version
            checkOutData.CheckInOutMode = Common.CheckInOutMode.CheckOut

            checkOutData = _documentDataLayer.Save(checkOutData)

            ' Copy data back to the original data
            data.CopyCheckOutInfo(checkOutData)

            ' The caller's own instance is returned, updated only with the check-out info, not the
            ' object the server sent back.
            Return data
        End Function

        Public Shared Function DeleteDocumentByDocumentId(ByVal documentId As Guid) As Boolean
            Return InternalDeleteDocument(documentId, 0)
        End Function

        Public Shared Function DeleteDocumentByDocumentNumber(ByVal documentNumber As Integer) As Boolean
            Return InternalDeleteDocument(Guid.Empty, documentNumber)
        End Function

        Private Shared Function InternalDeleteDocument(ByVal documentId As Guid, _
                                                            ByVal documentNumber As Integer) As Boolean
            ' Check for the document identifiers
            If documentId.Equals(Guid.Empty) AndAlso documentNumber <= 0 Then
                ' A number of 0 or below counts as missing.
                Throw New ArgumentNullException("documentId/documentNumber")
            End If

            Dim success As Boolean

            ' Check whether to delete by document id or by document number
            If Not documentId.Equals(Guid.Empty) Then
                ' The id takes precedence, and the number is used only when the id is empty.
                success = _documentDataLayer.Delete(documentId)
            Else
                success = _documentDataLayer.Delete(documentNumber)
            End If

            Return success
        End Function

        Public Shared Function ValidateByDocumentID(ByVal data As DocumentData) As Boolean
            ' Check for the document identifiers
            If data.ID.Equals(Guid.Empty) Then
                Throw New ArgumentNullException("DocumentData.ID")
            End If

            ' Validate the document
            Return _documentDataLayer.Validate(data)
        End Function

        Public Shared Function ValidateByDocumentNumber(ByVal data As DocumentData) As Boolean
            ' Check for the document identifier
            If data.DocumentNumber <= 0 Then
                Throw New ArgumentOutOfRangeException("DocumentData.DocumentNumber")
            End If

            ' Validate the document
            Return _documentDataLayer.Validate(data)
        End Function

        Public Shared Function ValidateByDocumentType(ByVal data As DocumentData) As Boolean
            ' Check for the document identifier
            If data.Type <= 0 Then
                Throw New ArgumentOutOfRangeException("DocumentData.Type")
            End If

            ' Validate the document
            Return _documentDataLayer.Validate(data)
        End Function

        ''' <summary>
        ''' Validate whether the current document is already saved on the server with the provided document id.
        ''' </summary>
        ''' <param name="documentId">document id</param>
        ''' <returns>true/false</returns>
        ''' <remarks></remarks>
        Public Shared Function CheckExistsInServerByDocumentId(ByVal documentId As Guid) As Boolean
            Dim document As DocumentData = Nothing

            ' An empty documentId raises ArgumentNullException from InternalRetrieveDocument,
            ' which propagates instead of yielding False.
            Try
                document = DocumentBusinessLayer.RetrieveDocumentByDocumentId(documentId)
            Catch ex As OperationException
                ' Only DataNotFound is read as "does not exist". Every other operation error
                ' propagates to the caller.
                If ex.OperationError = OperationError.DataNotFound Then
                    Return False
                Else
                    Throw ex
                End If
            Catch ex As Exception
                Throw ex
            End Try

            'make sure the data is not empty
            If document.DocumentNumber = 0 Then
                Return False
            End If
            Return True
        End Function

#End Region


#Region " DocumentType Methods "

        Public Shared Function RetrieveDocumentTypeByDocumentTypeId(ByVal documentTypeId As Integer) As DocumentTypeData
            ' The id is passed through with no range check and no post-processing.
            Return _documentTypeDataLayer.Retrieve(documentTypeId)
        End Function

#End Region

    End Class

End Namespace
