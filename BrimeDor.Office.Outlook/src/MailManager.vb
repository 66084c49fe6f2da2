Imports System.Runtime.InteropServices

Imports Microsoft.Office.Interop.Outlook
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office

''' <summary>
''' Holds one Outlook mail item. Disposing releases its COM reference.
''' </summary>
Public Class MailManager
    Implements IDisposable

    Private WithEvents _mail As MailItem
 
    Private ReadOnly Property Controller() As DocumentController
        Get
            Return DocumentController.Current()
        End Get
    End Property

    Private _saveOnSend As Boolean
    Public Property SaveOnSend() As Boolean
        Get
            Return _saveOnSend
        End Get
        Set(ByVal value As Boolean)
            _saveOnSend = value
        End Set
    End Property

   

    ''' <summary>Holds the mail of the compose window; SaveOnSend starts as the AskUserToSaveEmail setting says.</summary>
    Public Sub New(ByVal inspector As Inspector)
        _mail = CType(inspector.CurrentItem, MailItem)
        _saveOnSend = (OfficeCore.Setting.MSOutlook.EmailManagement.AskUserToSaveEmail = 1)
        AddHandler DirectCast(_mail, ItemEvents_10_Event).Send, AddressOf _mail_Send
    End Sub

    ''' <summary>With SaveOnSend, the save dialog comes up for the mail as it is sent.</summary>
    Private Sub _mail_Send(ByRef Cancel As Boolean)
        If _saveOnSend Then Controller.SaveDocument(GetType(OutlookUIHelper), Common.SaveMethod.SaveAs, True)
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Drops every runtime reference to the item at once, so _mail must not be used after
            ' Dispose.
            Marshal.FinalReleaseComObject(Me._mail)
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
        ' Set after the release, so later Dispose calls skip it.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

 
End Class
