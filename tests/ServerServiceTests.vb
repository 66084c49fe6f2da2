' Exercises the document, attachment, binary and profile WCF services through their ServiceUtil
' wrappers, signing in before every test. Large content goes through the binary service in pieces:
' Upload sends 102400-byte chunks under one message id, and Download reads chunks by sequence
' number until one comes back with no data. Documents and attachments then refer to those message
' ids. Every field sent here is wrapped in an Entity object with IsDirty set to True.
Imports System.ServiceModel
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Services
Imports BrimeDor.Office.Client.Utils

''' <summary>The server stand-in's WCF services, through 002's service wrappers.</summary>
Public Class ServerServiceTests
    Inherits StandInTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this setup runs before every test.
    ''' </summary>
    Public Sub New()
        WriteSettings()
        ' Another test class may already have created the context; it is reused then.
        If ApplicationContext.Current Is Nothing Then ApplicationRuntime.CreateCurrentContext(Of OfficeApplicationContext)()
        ApplicationContext.Current.AuthenticateUser(Server.BaseUrl, "jdoe", "secret", False)
    End Sub

    ''' <summary>
    ''' The chunk count is (length - 1) \ 102400 + 1. For 250000 bytes, (250000 - 1) \ 102400 is 2,
    ''' so sequences 0, 1 and 2 carry 102400, 102400 and 45200 bytes. For an empty array, -1 \
    ''' 102400 is 0, so one empty chunk is still sent.
    ''' </summary>
    Private Shared Function Upload(ByVal content As Byte()) As Guid
        Dim header = BinaryServiceUtil.Create(New BinaryService.BinaryData())
        For sequence As Integer = 0 To (content.Length - 1) \ 102400
            header.Sequence = New BinaryService.EntityInteger With {.Value = sequence, .IsDirty = True}
            header.Data = New BinaryService.EntityObject With {.Value = content.Skip(sequence * 102400).Take(102400).ToArray(), .IsDirty = True}
            ' The header that Save returns is reused for the next chunk, so every chunk goes out
            ' under the MessageID assigned by the first save.
            header = BinaryServiceUtil.Save(header)
        Next
        Return header.MessageID.Value
    End Function

    ''' <summary>
    ''' Reads sequences 0, 1, 2, and so on, and stops at the first chunk whose Data value is
    ''' Nothing. Each request is built on the previous result, so that result must still carry the
    ''' MessageID.
    ''' </summary>
    Private Shared Function Download(ByVal messageId As Guid) As Byte()
        Dim content As New List(Of Byte)
        Dim chunk As New BinaryService.BinaryData With {.MessageID = New BinaryService.EntityGuid With {.Value = messageId}}
        For sequence As Integer = 0 To Integer.MaxValue
            chunk.Sequence = New BinaryService.EntityInteger With {.Value = sequence}
            chunk = BinaryServiceUtil.Retrieve(chunk)
            If chunk.Data.Value Is Nothing Then Return content.ToArray()
            content.AddRange(DirectCast(chunk.Data.Value, Byte()))
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub KeepsADocumentWithItsBodyAndAttachment()
        ' The values 0 to 250 repeat across 250000 bytes, so the body spans three chunks, and a
        ' chunk that is dropped or reordered changes the compared bytes.
        Dim body As Byte() = Enumerable.Range(0, 250000).Select(Function(i) CByte(i Mod 251)).ToArray()
        Dim saved = DocumentServiceUtil.Save(New DocumentService.DocumentManagementData With {
            .Type = New DocumentService.EntityInteger With {.Value = 2, .IsDirty = True},
            .Subject = New DocumentService.EntityString With {.Value = "Quotation", .IsDirty = True},
            .BodyMessageID = New DocumentService.EntityGuid With {.Value = Upload(body), .IsDirty = True}})
        ' A new document starts at version 1.
        Assert.Equal("1", saved.Version.Value)
        ' The attachment points at the document by its ID and at its content by a second upload.
        Dim attachment = DocumentAttachmentServiceUtil.Save(New DocumentAttachmentService.DocumentAttachmentData With {
            .DocumentID = New DocumentAttachmentService.EntityGuid With {.Value = saved.ID.Value, .IsDirty = True},
            .MessageID = New DocumentAttachmentService.EntityGuid With {.Value = Upload({1, 2, 3}), .IsDirty = True},
            .AttachmentFileName = New DocumentAttachmentService.EntityString With {.Value = "terms", .IsDirty = True}})

        ' Only DocumentNumber is set, so the lookup goes by number rather than by ID.
        Dim read = DocumentServiceUtil.Retrieve(New DocumentService.DocumentManagementData With {
            .DocumentNumber = New DocumentService.EntityInteger With {.Value = saved.DocumentNumber.Value, .IsDirty = True}})
        Assert.Equal("Quotation", read.Subject.Value)
        Assert.Equal(body, Download(read.BodyMessageID.Value))
        ' Filtering on DocumentID lists only this document's attachments, and Single expects
        ' exactly the one saved above.
        Dim listed = DocumentAttachmentServiceUtil.RetrieveSet(New DocumentAttachmentService.RetrieveCriteria With {
            .FilterQuery = New DocumentAttachmentService.FilterQuery With {.Properties = {
                New DocumentAttachmentService.QueryProperty With {.PropertyName = "DocumentID", .Operation = "=", .PropertyValue = saved.ID.Value}}}})
        Assert.Equal(attachment.ID.Value, listed.Entities.Single().ID.Value)
        ' With PrepareDownload set, the returned MessageID is one from which Download can read the
        ' attachment's bytes.
        Dim prepared = DocumentAttachmentServiceUtil.Retrieve(New DocumentAttachmentService.DocumentAttachmentData With {
            .ID = attachment.ID, .PrepareDownload = New DocumentAttachmentService.EntityBoolean With {.Value = True, .IsDirty = True}})
        Assert.Equal({CByte(1), CByte(2), CByte(3)}, Download(prepared.MessageID.Value))
    End Sub

    <Fact>
    Public Sub RefusesADocumentWithoutItsMandatorySubject()
        ' A Type without a Subject is refused with an EntityFault whose only entry names Subject.
        Dim fault = Assert.Throws(Of FaultException(Of DocumentService.EntityFault))(Function() DocumentServiceUtil.Save(New DocumentService.DocumentManagementData With {
            .Type = New DocumentService.EntityInteger With {.Value = 2, .IsDirty = True}}))
        Assert.Equal("Subject", fault.Detail.Exceptions.Single().PropertyName)
    End Sub

    <Fact>
    Public Sub FaultsForAnUnknownDocument()
        ' A fresh GUID matches no document, so the retrieve faults instead of returning an empty
        ' result.
        Dim fault = Assert.Throws(Of FaultException(Of DocumentService.EntityFault))(Function() DocumentServiceUtil.Retrieve(New DocumentService.DocumentManagementData With {
            .ID = New DocumentService.EntityGuid With {.Value = Guid.NewGuid(), .IsDirty = True}}))
        Assert.NotEmpty(fault.Detail.Exceptions)
    End Sub

    <Fact>
    Public Sub KeepsTheUsersProfileSetting()
        ProfileServiceUtil.Update(New ProfileService.ProfileData With {
            .SettingGroup = New ProfileService.EntityInteger With {.Value = 2, .IsDirty = True},
            .Type = New ProfileService.EntityInteger With {.Value = 2, .IsDirty = True},
            .Name = New ProfileService.EntityString With {.Value = "OA_Language", .IsDirty = True},
            .Value = New ProfileService.EntityObject With {.Value = "NL", .IsDirty = True}})
        ' The filter asks for every setting in group 2, so the result holds values this test did
        ' not write.
        Dim settings = ProfileServiceUtil.Retrieve(New ProfileService.RetrieveCriteria With {.EntityName = "Profile",
            .FilterQuery = New ProfileService.FilterQuery With {.Properties = {
                New ProfileService.QueryProperty With {.PropertyName = "SettingGroup", .Operation = "=", .PropertyValue = 2}}}})
        Assert.Equal("NL", settings.Entities.Single(Function(s) s.Name.Value = "OA_Language").Value.Value)
        ' OA_DateFormat is not set here, so its value comes from the data the server already holds
        ' for the group.
        Assert.Equal("dd-MM-yyyy", settings.Entities.Single(Function(s) s.Name.Value = "OA_DateFormat").Value.Value)
    End Sub

End Class
