Imports System.IO
Imports System.Text
Imports System.ServiceModel

Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.Client.Services.BinaryService
Imports BrimeDor.Office.Client.Utils
Imports OfficeCore

Namespace OfficeModel.DocumentModel

    ''' <summary>
    ''' Uploads one file as a sequence of chunks under a single binary message header. The fields
    ''' hold per-upload state and are overwritten on each call to UploadBinaryData.
    ''' </summary>
    Public Class BinaryDataLayer

        'Variables
        Private _chunkSize As Integer = 0
        Private _fileLength As Integer = 0
        Private _uploadFileInfo As FileInfo
        Private _sb As StringBuilder

        ''' <summary>
        ''' "Get Binary Header MessageID"
        ''' </summary>
        Public Function GetBinaryMessageHeaderMessageID() As BinaryData
            LogText("Start", "Create message header", True)
            Try
                Dim binaryResult As BinaryData = New BinaryData
                binaryResult = BinaryServiceUtil.Create(binaryResult)

                ' An empty MessageID means the header was not created; the result is still
                ' returned, so callers must check the ID themselves.
                If Not binaryResult.MessageID.Value = Guid.Empty Then
                    LogText("", "Message header [" & binaryResult.MessageID.ToString & "] created.")
                Else
                    LogText("", "Failed to create message header.", , False)
                End If

                Return binaryResult

            Catch ex As FaultException
                ' Service faults are wrapped into the add-in's own exception type; any other
                ' exception is rethrown.
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Upload binary data
        ''' </summary>
        ''' <param name="UploadFileDetails"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function UploadBinaryData(ByVal UploadFileDetails As OfficeModel.DocumentModel.Data.FileDetail) As Guid
            Try
                ' A null or empty path returns nothing, so the caller gets Guid.Empty.
                If Not String.IsNullOrEmpty(UploadFileDetails.FilePath) Then
                    Return UploadBinaryData(UploadFileDetails.FilePath)
                End If
            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Upload binary data
        ''' </summary>
        ''' <param name="FilePath">A string that contains the full file path.</param>
        ''' <returns>A Guid that is the Binary header message ID.</returns>
        Public Function UploadBinaryData(ByVal FilePath As String) As Guid
            Dim binaryHeader As BinaryData = Nothing

            Try
                ' A missing file returns Guid.Empty without contacting the service.
                If Not File.Exists(FilePath) Then
                    'The file is not exists.
                    Exit Function
                Else
                    _uploadFileInfo = New FileInfo(FilePath)
                End If

                'Create message header.
                binaryHeader = GetBinaryMessageHeaderMessageID()
                ' If no header ID was created, nothing is uploaded and the function returns
                ' Guid.Empty.
                If Not binaryHeader.MessageID.Value = Guid.Empty Then
                    LogText("Info", "Filename: " & _uploadFileInfo.Name, True)
                    Dim fileSize As Long = _uploadFileInfo.Length

                    'Upload data packets.
                    LogText("", "Size: " & Math.Round(fileSize / 1024, 2).ToString & " Kb")

                    ' FileShare.ReadWrite lets the file be read while another handle has it open
                    ' for writing.
                    Using fs As New FileStream(FilePath, FileMode.Open, IO.FileAccess.Read, FileShare.ReadWrite)

                        LogText("Start", "Create chunk packet", True)

                        ' Chunk size of 100 KB.
                        Const chunk As Integer = 1024
                        ' 1024 * 100 = 102400 bytes per full packet.
                        _chunkSize = CInt(chunk * 100)

                        ' Example: a 250000-byte file gives a remainder of 45200 and 2 + 1 = 3
                        ' packets of 102400, 102400 and 45200 bytes.
                        Dim bReadLenght As Long = fileSize Mod _chunkSize
                        Dim iRepeat As Integer = Int(fileSize / _chunkSize) + IIf(bReadLenght > 0, 1, 0)

                        Dim myBuffer() As Byte
                        Dim seq As Integer = 0
                        Dim partNumber As String
                        Dim fllen As Long = fs.Length

                        'Separate file stream into packets (default chunk size = 100 x 1024 bytes).
                        Dim myDefaultChunk(0 To _chunkSize - 1) As Byte
                        Dim myLastChunk() As Byte

                        ' Read byte array from writing the document substream in the document stream.
                        While fllen > 0

                            If seq = (iRepeat - 1) Then
                                'Last byte array
                                ReDim myLastChunk(0 To bReadLenght - 1)
                                'Gets the byte array to be read from the stream.
                                _fileLength = fs.Read(myLastChunk, 0, CInt(bReadLenght))
                                myBuffer = myLastChunk
                            Else
                                'Gets the byte array to be read from the stream.
                                _fileLength = fs.Read(myDefaultChunk, 0, _chunkSize)
                                myBuffer = myDefaultChunk
                            End If

                            'Save sequence and data.
                            With binaryHeader
                                ' The sequence is the zero-based packet index and tells the server
                                ' the order of the chunks.
                                .Sequence = New EntityInteger With {.Value = seq, .IsDirty = True}
                                .Data = New EntityObject With {.Value = myBuffer, .IsDirty = True}
                            End With

                            'Save with updated datas.
                            binaryHeader = BinaryServiceUtil.Save(binaryHeader)
                            partNumber = binaryHeader.Sequence.Value
                            ' A packet counts as uploaded only when the saved header comes back
                            ' with a sequence value.
                            If Not String.IsNullOrEmpty(partNumber) Then
                                fllen = fllen - _fileLength
                                seq += 1
                                LogText("Data", "Packet [" & partNumber & "] uploaded.")
                            Else
                                ' The packet is read again and sent with the same sequence.
                                fs.Seek(-_fileLength, SeekOrigin.Current)
                                LogText("Data", "Packet [" & partNumber & "] failed to upload.", , False)
                            End If
                        End While

                        'Close and clean stream reader.
                        fs.Close()
                        ' Here seq equals the number of packets that were saved successfully.
                        LogText("End", "Create chunk packet (Total packet: " & CStr(seq) & ")", True)
                    End Using 'FileStream
                    Return binaryHeader.MessageID.Value
                End If 'Create message header.

            Catch ex As FaultException
                Throw ExceptionHelper.WrapExceptions(ex)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Log text.
        ''' </summary>
        ''' <param name="Action">Action</param>
        ''' <param name="Description">Description</param>
        ''' <param name="IsSuccess">Success or Fail</param>
        ''' <remarks></remarks>
        Private Sub LogText(ByVal Action As String,
                            ByVal Description As String,
                            Optional ByVal IsNewAction As Boolean = False,
                            Optional ByVal IsSuccess As Boolean = True)

            ' Log text is built only when Setting.Debug is on. The builder is replaced on each
            ' call, so it holds only the latest entry.
            Dim debug As Boolean = Setting.Debug

            If debug Then
                _sb = New StringBuilder

                With _sb
                    .AppendLine("Date: " & Now & vbTab & "Action: " & Action)
                    .AppendLine("Description: " & Description)
                    .AppendLine("Status: " & IIf(IsSuccess, "Process Success", "Process Fail"))
                End With
            End If
        End Sub

    End Class

End Namespace
