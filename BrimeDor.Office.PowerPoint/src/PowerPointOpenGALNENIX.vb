' Opens a server document in PowerPoint by driving PowerPoint from outside over COM.
' LaunchPowerPoint starts a PowerPoint instance, finds this product's add-in among its COM add-ins
' and waits for the add-in's object to become available. It then calls OpenPowerPoint through that
' object, so login and opening run inside PowerPoint's own process. The wait time is learned over
' runs: it is read from, and written back to, OfficeCore.Setting.MaxSleepTime(0). A rejected COM
' call restarts the whole attempt, and the PowerPoint references are released after every attempt.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' StandardOleMarshalObject makes incoming COM calls use standard OLE marshaling, and
''' ClassInterfaceType.None means COM clients see only the implemented interfaces.
''' </summary>
<Serializable, ComVisible(True), ClassInterface(ClassInterfaceType.None), Guid("B747846A-6B41-7335-E0F1-CCFA7ECD64D7")> _
Public Class PowerPointOpenGALNENIX
    Inherits StandardOleMarshalObject
    Implements IaddinPPUtilities
    Implements IObjectSafety


    ''' <summary>
    ''' Reported back unchanged by GetInterfaceSafetyOptions; nothing in this class ever changes it.
    ''' </summary>
    Private m_options As ObjectSafetyOptions = ObjectSafetyOptions.INTERFACESAFE_FOR_UNTRUSTED_CALLER Or ObjectSafetyOptions.INTERFACESAFE_FOR_UNTRUSTED_DATA

    ''' <summary>
    ''' Returns m_options as both the supported and the enabled options for every iid, and always
    ''' returns 0.
    ''' </summary>
    Public Function GetInterfaceSafetyOptions(ByRef iid As Guid, ByRef pdwSupportedOptions As Integer, ByRef pdwEnabledOptions As Integer) As Integer Implements IObjectSafety.GetInterfaceSafetyOptions
        pdwSupportedOptions = m_options
        pdwEnabledOptions = m_options
        Return 0
    End Function

    ''' <summary>
    ''' Accepts any mask and returns 0 without storing anything, so later Get calls still report
    ''' m_options.
    ''' </summary>
    Public Function SetInterfaceSafetyOptions(ByRef iid As Guid, ByVal dwOptionSetMask As Integer, ByVal dwEnabledOptions As Integer) As Integer Implements IObjectSafety.SetInterfaceSafetyOptions
        Return 0
    End Function

    ''' <summary>
    ''' Both references live only for one pass of the retry loop, because the Finally block clears
    ''' them.
    ''' </summary>
    Private ThisPowerPointApp As Microsoft.Office.Interop.PowerPoint.Application = Nothing
    Private iPP As IaddinPPUtilities = Nothing

    Public Sub LaunchPowerPoint(ByVal documentHID As Integer, ByVal DomainURL As String, _
                                ByVal ID As String, ByVal VersionNumber As String, ByVal attachmentID As String, _
                                ByVal autoCheckOut As Boolean) Implements IaddinPPUtilities.LaunchPowerPoint
        ' success = True is the only thing that repeats the Do loop, and only the rejected-call
        ' COMException sets it.
        Dim success As Boolean
        Dim retrycount As Integer = 0
        Dim max As Integer = 0
        Dim timemin As Integer = 0
        Dim Sleep As Integer
        Dim i As Integer = 0


        Do
            Try
                OfficeCore.LoadGALNENIXOfficeSettings()
                If OfficeCore.IsClientPreRequisiteCompleted = False Then
                    ' Exit Sub inside the Try still runs the Finally block, so the references are
                    ' cleared even though no PowerPoint instance was created.
                    OfficeUIHelper.ShowMessage(OfficeCore.Term.String(38023, "You need to restart your MS Outlook to complete the installation of Synergy Office Integration (SOI)."), OfficeUIHelper.MessageType.Information, False)
                    Exit Sub
                End If

                ThisPowerPointApp = New Microsoft.Office.Interop.PowerPoint.Application()
                ThisPowerPointApp.Visible = Microsoft.Office.Core.MsoTriState.msoTrue


                For Each ca As Microsoft.Office.Core.COMAddIn In _
                    ThisPowerPointApp.Windows.Application.COMAddIns
                    ' Only the first add-in that matches the ProgId or either description is used,
                    ' because Exit For follows.
                    If ca.ProgId = "BrimeDor.Office.PowerPoint" OrElse _
                        ca.Description = "Calvetro Synergy Enterprise Office PowerPoint AddIn" OrElse _
                        ca.Description = "Calvetro Synergy Enterprise Office PowerPoint AddIn  -- an addin created with VSTO technology" Then
                        ' A short first wait: i is both the sleep in milliseconds and the loop
                        ' bound, so it sleeps 0, 100, 200, 300, 400 and 500 ms, which is up to six
                        ' tries.
                        While (iPP Is Nothing) AndAlso (i <= 500)
                            iPP = ca.Object
                            Thread.Sleep(i)
                            i += 100
                        End While
                        If iPP Is Nothing Then
                            ' A stored value of 0 is treated as unset and replaced with a starting
                            ' value of 500.
                            If OfficeCore.Setting.MaxSleepTime(0) = 0 Then
                                OfficeCore.Setting.MaxSleepTime(0) = 500
                                OfficeCore.Setting.Save()
                            End If
                            max = OfficeCore.Setting.MaxSleepTime(0)
                            Sleep = max
                            Try
                                ' Up to five more tries, each 100 ms longer than the last. With a
                                ' stored 500 the sleeps are 600, 700, 800, 900 and 1000 ms.
                                While iPP Is Nothing AndAlso timemin < 5
                                    timemin += 1
                                    Sleep += 100
                                    iPP = ca.Object
                                    Thread.Sleep(Sleep)
                                End While
                                ' Saves the last sleep minus 100, so the next launch starts from
                                ' there. For example, success on the third try sleeps 800 ms and
                                ' stores 700; five failures store 900.
                                OfficeCore.Setting.MaxSleepTime(0) = Sleep - 100
                                OfficeCore.Setting.Save()
                            Catch ex As Exception
                                Throw ex
                            End Try
                        End If
                        Exit For
                    End If
                Next

                ' Without the add-in's object nothing can be opened, so the hidden instance is
                ' shut down.
                If iPP Is Nothing Then
                    ThisPowerPointApp.Visible = Microsoft.Office.Core.MsoTriState.msoFalse
                    ThisPowerPointApp.Quit()
                Else
                    iPP.OpenPowerPoint(documentHID, DomainURL, ID, VersionNumber, attachmentID, autoCheckOut)
                    ThisPowerPointApp.Activate()
                End If


                success = False
            Catch ex As COMException
                ' Only this error code is retried, with 500 ms between attempts; the 30th such
                ' rejection is rethrown.
                If ex.ErrorCode = -2147418111 Then 'FOR Retry component
                    success = True
                    retrycount += 1
                    If retrycount = 30 Then Throw ex
                    System.Threading.Thread.Sleep(500)
                Else
                    Throw ex
                End If
            Catch ex As Exception
                success = False
                Throw ex
            Finally
                ' ensure that the PowerPoint application object is released finally for EVERY call of OpenPowerPoint, especially usefull within retry, when Exception of Retry component is raised.
                iPP = Nothing
                ThisPowerPointApp = Nothing
                ' The collect, wait, collect sequence lets objects freed by finalizers in the
                ' first pass be reclaimed in the second.
                GC.Collect()
                GC.WaitForPendingFinalizers()
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End Try
        Loop While success = True

    End Sub

    ''' <summary>
    ''' Runs inside PowerPoint, reached through iPP. Opening stops silently if login fails;
    ''' otherwise opening is handed to the shared DocumentController together with the
    ''' PowerPointUIHelper type.
    ''' </summary>
    Public Sub OpenPowerPoint(ByVal documentHID As Integer, ByVal DomainURL As String, _
                              ByVal DocGUID As String, _
                              ByVal VersionNumber As String, _
                              ByVal attachmentID As String, _
                              ByVal autoCheckOut As Boolean) Implements IaddinPPUtilities.OpenPowerPoint

        If OfficeCore.DoLogIn(Common.LoginMode.Normal, DomainURL) = False Then Exit Sub
        Dim PowerPointUIHelper As New PowerPointUIHelper
        PowerPointUIHelper.EnableDisableLoginControls(True)
        BrimeDor.Office.OfficeModel.DocumentModel.DocumentController.Current().OpenDocument(GetType(PowerPointUIHelper), documentHID, DomainURL, DocGUID, VersionNumber, attachmentID, autoCheckOut)
    End Sub
End Class
