' Opens a document in Word from outside it: the COM-visible class attaches to a running Word or
' starts one, finds the matching add-in among Word's COM add-ins, and passes the document request
' to that add-in's OpenDocument. LaunchMSWord is the entry point, and OpenDocument is the same
' interface method it calls on the add-in object, which logs in before handing the request to the
' document controller. Both fields live only for one LaunchMSWord attempt and are cleared in its
' Finally block, so each retry looks them up again.
Imports System.Runtime.InteropServices
Imports BrimeDor.Office.OfficeModel.DocumentModel

<Serializable(), Guid("A647857E-2A41-7118-A0F0-DDFE7ECD47D4"), ClassInterface(ClassInterfaceType.None), ComVisible(True)> _
Public Class WordWIcon

    Inherits StandardOleMarshalObject
    Implements IAddinUtilities
    Implements IObjectSafety

#Region "Implementation of IObjectSafety"

    Private Enum ObjectSafetyOptions
        INTERFACESAFE_FOR_UNTRUSTED_CALLER = &H1
        INTERFACESAFE_FOR_UNTRUSTED_DATA = &H2
    End Enum
    ''' <summary>
    ''' Both flags are reported as supported and enabled for every interface id, and
    ''' SetInterfaceSafetyOptions never changes them.
    ''' </summary>
    Private m_options As ObjectSafetyOptions = ObjectSafetyOptions.INTERFACESAFE_FOR_UNTRUSTED_CALLER Or ObjectSafetyOptions.INTERFACESAFE_FOR_UNTRUSTED_DATA
    ''' <summary>
    ''' Returns 0 (S_OK) without looking at iid.
    ''' </summary>
    Public Function GetInterfaceSafetyOptions(ByRef iid As Guid, ByRef pdwSupportedOptions As Integer, ByRef pdwEnabledOptions As Integer) As Integer Implements IObjectSafety.GetInterfaceSafetyOptions
        pdwSupportedOptions = CInt(Me.m_options)
        pdwEnabledOptions = CInt(Me.m_options)
        Return 0
    End Function

    ''' <summary>
    ''' Accepts any mask and reports success without storing it, so GetInterfaceSafetyOptions always
    ''' reports the same values.
    ''' </summary>
    Public Function SetInterfaceSafetyOptions(ByRef iid As Guid, ByVal dwOptionSetMask As Integer, ByVal dwEnabledOptions As Integer) As Integer Implements IObjectSafety.SetInterfaceSafetyOptions
        Return 0
    End Function

#End Region

    Dim ThisWordApp As Microsoft.Office.Interop.Word.Application = Nothing
    Dim IWord As BrimeDor.Office.IAddinUtilities = Nothing

    Public Sub LaunchMSWord(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal ID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean) Implements IAddinUtilities.LaunchMSWord

        ' A COMException with one particular error code sends control back to the Retry label, for
        ' up to 30 attempts.
        Dim RetryLaunch As Boolean = False
        Dim RetryCount As Integer = 0
        ' Only a Word started here is quit again.
        Dim startedHere As Boolean = False

Retry:
        Try

            BrimeDor.Office.LoadGALNENIXOfficeSettings()

            If Not BrimeDor.Office.IsClientPreRequisiteCompleted Then
                OfficeUIHelper.ShowMessage(OfficeCore.Term.String(38023, "You need to restart your MS Outlook to complete the installation of Synergy Office Integration (SOI)."), OfficeUIHelper.MessageType.Information, False)
                Exit Sub
            End If

            Try
                ' GetObject with no path attaches to a running Word and throws when none is
                ' running, in which case the Catch starts a new instance.
                ThisWordApp = TryCast(GetObject(, "Word.Application"), Microsoft.Office.Interop.Word.Application)
            Catch ex As Exception
                ThisWordApp = New Microsoft.Office.Interop.Word.Application
                startedHere = True
            End Try

            ' TypeName gives "Nothing" when TryCast returned Nothing, meaning the running object
            ' was not a Word Application.
            If TypeName(ThisWordApp) = "Nothing" Then
                ThisWordApp = New Microsoft.Office.Interop.Word.Application
                startedHere = True
            End If
            ThisWordApp.Visible = True

            ' The first add-in that matches either description or the ProgId is used, and its
            ' Object is taken as the add-in's IAddinUtilities.
            For Each Addin As Microsoft.Office.Core.COMAddIn In ThisWordApp.Application.COMAddIns

                If (Addin.Description = "Calvetro Synergy Enterprise Office Word AddIn") OrElse _
                   (Addin.ProgId = "BrimeDor.Office.Word") OrElse _
                   (Addin.Description = "Calvetro Synergy Enterprise Office Word AddIn  -- an addin created with VSTO technology") Then

                    IWord = CType(Addin.Object, BrimeDor.Office.IAddinUtilities)
                    Exit For
                End If
            Next


            ' Without the add-in there is nothing to open the document, and a Word started here is
            ' closed again.
            If IWord Is Nothing Then
                If startedHere Then
                    ThisWordApp.Visible = False
                    ThisWordApp.Quit()
                End If
            Else
                IWord.OpenDocument(documentHID, DomainURL, ID, VersionNumber, attachmentID, autoCheckOut)
            End If


            Try
                ' Bringing Word to the front is best effort, and a failure here does not fail the
                ' launch.
                ThisWordApp.Activate()
            Catch ex As Exception

            End Try

            RetryLaunch = False

        Catch ex As COMException

            ' Only this error code is retried, by waiting 500 ms and starting over; on the 30th
            ' failure it is rethrown, so there are at most 29 waits, about 14.5 seconds.
            If ex.ErrorCode = -2147418111 Then
                RetryLaunch = True
                RetryCount += 1

                If RetryCount = 30 Then
                    Throw ex
                Else
                    System.Threading.Thread.Sleep(500)
                End If
            Else
                Throw ex
            End If
        Catch ex As Exception
            RetryLaunch = False
            Throw ex
        Finally
            ' References are dropped and two collect/finalize passes run so the COM wrappers for
            ' Word and the add-in are released before any retry or return.
            IWord = Nothing
            ThisWordApp = Nothing
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()
        End Try

        ' The GoTo sits outside the Try so the Finally cleanup has finished before the next
        ' attempt starts.
        If RetryLaunch Then
            GoTo Retry
        End If
    End Sub

    Public Sub OpenDocument(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal DocGUID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean) Implements BrimeDor.Office.IAddinUtilities.OpenDocument
        ' Nothing is opened unless the login to DomainURL succeeds.
        If BrimeDor.Office.DoLogIn(, DomainURL) = True Then
            Dim winw As New WordUIHelper
            winw.EnableDisableLoginControls(True)
            ' The document controller receives the Word UI helper's type, resolved from its name,
            ' along with the request values unchanged.
            DocumentController.Current.OpenDocument(System.Type.GetType(WordUIHelper.GetTypeName), documentHID, DomainURL, DocGUID, VersionNumber, attachmentID, autoCheckOut)
        End If
    End Sub
End Class

''' <summary>
''' Same parameter shape as a standard event handler.
''' </summary>
Public Delegate Sub CloseWin(ByVal sender As Object, ByVal e As System.EventArgs)
