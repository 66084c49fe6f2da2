' Watches folders set up for automatic saving and saves mails handed to its queue into the
' document system. Initialize creates the single instance. The constructor starts a queue whose
' STA worker thread calls ProcessQueue for each mail, and then attaches a FolderWrapper to every
' enabled folder in the stored settings. ProcessQueue saves a mail with the folder's stored
' parameters. On an unexpected error it switches that folder off, drops its wrapper, rewrites the
' folder list and posts a notice. CheckQueue shows a progress dialog when no Outlook window is
' open but mails are still pending.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports System.Collections.Generic
Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.Common
Public Class FolderManager


    ''' <summary>
    ''' Set only by Initialize; CheckQueue reads Instance.Queue without checking it, so Initialize
    ''' must run first.
    ''' </summary>
    Public Shared Instance As FolderManager = Nothing

    Public Shared DummyUIHelper As OfficeUIHelper

    ''' <summary>
    ''' Enabled flags and save parameters keyed by folder EntryID; this stays Nothing when the
    ''' folder list file cannot be read.
    ''' </summary>
    Public Setting As FolderSetting

    Private menuCaption As String

    Private folderMenuItem As Microsoft.Office.Core.CommandBarButton

    Private application As Microsoft.Office.Interop.Outlook.Application

    ''' <summary>
    ''' Maps a folder EntryID to its FolderWrapper, so an enabled folder has at most one wrapper.
    ''' </summary>
    Private folderWrappers As Collections.Hashtable

    Public Queue As STAQueueManager(Of Microsoft.Office.Interop.Outlook.MailItem)

    ''' <summary>
    ''' The queue saves each mail on its own thread; the folders of the saved list are watched from
    ''' the start.
    ''' </summary>
    Private Sub New()
        application = Globals.CalvetroAddin.Application
        folderWrappers = New Collections.Hashtable
        DummyUIHelper = New OutlookUIHelper(Nothing)
        ' 1000 is the pause in milliseconds the worker thread takes after each batch of mails.
        Queue = New STAQueueManager(Of Microsoft.Office.Interop.Outlook.MailItem)(1000)
        AddHandler Queue.Process, AddressOf ProcessQueue
        LoadSettingList()
    End Sub

    ''' <summary>
    ''' initalize
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub Initialize()
        ' Repeated calls keep the first instance.
        If IsNothing(Instance) Then Instance = New FolderManager
    End Sub

    ''' <summary>
    ''' Runs on the queue's STA thread, one mail at a time.
    ''' </summary>
    Private Sub ProcessQueue(ByVal Mail As Microsoft.Office.Interop.Outlook.MailItem)
        Dim folder As Microsoft.Office.Interop.Outlook.Folder = Nothing
        Try
            folder = CType(Mail.Parent, Microsoft.Office.Interop.Outlook.Folder)
            ' Uses the default property Enable, which reads False for unknown or disabled folders,
            ' so their mails are skipped.
            If Setting(folder.EntryID) Then
                Dim uiHelper As New OutlookUIHelper(Mail)
                ' Data throws LoadFolderSettingException when the folder has no stored parameters,
                ' and that exception ends up in the general Catch below.
                Dim settings = Setting.Data(folder.EntryID).Clone
                If IsNothing(settings.UIHelperType) Then settings.UIHelperType = uiHelper.GetType
                Dim docCtrl = DocumentController.Current(uiHelper, settings)
                docCtrl.SaveDocument(settings.UIHelperType, SaveMethod.QuickSave, True)
            End If
        Catch ex As LoginException
            Exit Sub
        Catch ex As SaveFaild_MandatoryAccountException
            Exit Sub
        Catch ex As Exception
            ' Any other error turns automatic saving off for this folder. The flag is cleared,
            ' AttachFolderWrapper then disposes and removes the wrapper because the flag is now
            ' False, and only the folder list file is rewritten.
            If Not IsNothing(folder) Then
                Setting.Enable(folder.EntryID) = False
                AttachFolderWrapper(folder)
                Setting.Save(SettingFiles.FolderList)
                ErrorMessage.Create(Mail, ex)
            End If
            Exit Sub
        End Try
    End Sub



    Public Sub LoadSettingList()
        Dim folder As Microsoft.Office.Interop.Outlook.Folder
        Try
            Setting = FolderSetting.Load
            ' Load returns Nothing when the list file cannot be read; no wrappers are then
            ' attached.
            If IsNothing(Setting) Then Exit Sub
            For Each FolderID As String In Setting.Keys
                ' Any exception here, including one from GetFolderFromID, ends the loop, so
                ' folders after the failing one get no wrapper.
                folder = CType(application.Session.GetFolderFromID(FolderID), Microsoft.Office.Interop.Outlook.Folder)
                If Not IsNothing(folder) Then AttachFolderWrapper(folder)
            Next
        Catch ex As Exception
            OfficeUIHelper.ShowMessage("Load folder settings failed." & vbCrLf & ex.Message, OfficeUIHelper.MessageType.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Brings the wrapper map in line with the folder's flag. It adds a wrapper when the folder is
    ''' enabled and has none, and disposes and removes the wrapper when the folder is disabled;
    ''' otherwise nothing changes.
    ''' </summary>
    Public Sub AttachFolderWrapper(ByVal Folder As Microsoft.Office.Interop.Outlook.Folder)
        If Setting(Folder.EntryID) Then
            If Not folderWrappers.ContainsKey(Folder.EntryID) Then
                folderWrappers.Add(Folder.EntryID, New FolderWrapper(Folder))
            End If
        Else
            If folderWrappers.ContainsKey(Folder.EntryID) Then
                CType(folderWrappers(Folder.EntryID), FolderWrapper).Dispose()
                folderWrappers.Remove(Folder.EntryID)
            End If
        End If
    End Sub


    Public Shared Sub CheckQueue()
        ' The modal dialog is shown only when Outlook has no open inspector or explorer and
        ' Length, which counts waiting and in-progress mails, is above zero.
        If Globals.CalvetroAddin.Application.Inspectors.Count = 0 AndAlso Globals.CalvetroAddin.Application.Explorers.Count = 0 AndAlso Instance.Queue.Length > 0 Then
            Dim _f As New frmQueueProcess
            _f.ShowDialog()
            _f = Nothing
        End If
    End Sub

End Class
