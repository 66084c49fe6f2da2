' Opens a document in Excel from outside Excel. LaunchMSExcel attaches to a running Excel or
' starts one, finds this product's COM add-in among Excel's add-ins, and polls its Object until it
' casts to IaddinExcelUtilities. It then calls OpenDocument on that add-in object, which logs in
' and hands the request to DocumentController with ExcelUIHelper as the helper type. The second
' polling delay is kept and updated in OfficeCore.Setting.MaxSleepTime(0). A whole attempt is
' repeated when Excel rejects a call, and every attempt ends by releasing the COM references and
' forcing a garbage collection.
Imports BrimeDor.Office
Imports System.Runtime.InteropServices

<Serializable()> _
<ComVisible(True)> _
<Guid("B637857E-2A63-7647-A0F0-AAFE7CED46A3")> _
<ClassInterface(ClassInterfaceType.None)> _
    Public Class ExcelOpenGALNENIX
        Inherits System.Runtime.InteropServices.StandardOleMarshalObject
        Implements IaddinExcelUtilities, IObjectSafety

        ''' <summary>
        ''' Reported by GetInterfaceSafetyOptions as both the supported and the enabled options;
        ''' nothing in this class changes it.
        ''' </summary>
        Private m_options As ObjectSafetyOptions = _
            ObjectSafetyOptions.INTERFACESAFE_FOR_UNTRUSTED_CALLER Or _
            ObjectSafetyOptions.INTERFACESAFE_FOR_UNTRUSTED_DATA

        Public Function GetInterfaceSafetyOptions(ByRef iid As System.Guid, ByRef pdwSupportedOptions As Integer, ByRef pdwEnabledOptions As Integer) As Integer Implements IObjectSafety.GetInterfaceSafetyOptions
            ' The same flags go into both out parameters whatever iid is asked for, and 0 is
            ' returned as the success code.
            pdwSupportedOptions = m_options
            pdwEnabledOptions = m_options
            Return 0
        End Function

        Public Function SetInterfaceSafetyOptions(ByRef iid As System.Guid, ByVal dwOptionSetMask As Integer, ByVal dwEnabledOptions As Integer) As Integer Implements IObjectSafety.SetInterfaceSafetyOptions
            ' Accepts any requested mask without storing it, so later Get calls keep reporting
            ' m_options.
            Return 0
        End Function

        ''' <summary>
        ''' Both fields are set during LaunchMSExcel and cleared in its Finally block on every pass,
        ''' so they hold nothing between calls.
        ''' </summary>
        Private ThisExcelApp As Microsoft.Office.Interop.Excel.Application
        Private IExcel As IaddinExcelUtilities = Nothing

        Sub LaunchMSExcel(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal ID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean) Implements IaddinExcelUtilities.LaunchMSExcel
            Dim counter As Integer
            Dim idx As Integer
            Dim ComAddin As Microsoft.Office.Core.COMAddIn

            Dim COMerr As Boolean = False
            Dim ErrCount As Integer = 0
            ' Only an Excel started here is quit again.
            Dim startedHere As Boolean = False

            Dim ComExc As System.Runtime.InteropServices.COMException
            Dim Excep As Exception

            idx = 0
            ' se is the current sleep in milliseconds and idx counts the second polling loop; both
            ' are declared outside the retry loop, so a call-rejected retry continues from their
            ' previous values instead of starting again.
            Dim se As Integer = 0
            counter = 0

            ' Each pass is one full attempt; it repeats only while COMerr is True, which only the
            ' call-rejected handler sets.
            Do
                Try
                    OfficeCore.LoadGALNENIXOfficeSettings()

                    'Determine that the pre-requisite condition is already completed.  If not, return to the caller.
                    If Not OfficeCore.IsClientPreRequisiteCompleted Then
                        OfficeUIHelper.ShowMessage(OfficeCore.Term.String(38023, "You need to restart your MS Outlook to complete the installation of Synergy Office Integration (SOI)."), OfficeUIHelper.MessageType.Information, False)
                        Exit Do
                    End If

                    Try
                        ' GetObject attaches to a running Excel and throws when none is running,
                        ' so the Catch starts a new instance and marks it as started here.
                        ThisExcelApp = TryCast(GetObject(, "Excel.Application"), Microsoft.Office.Interop.Excel.Application)
                    Catch ex As Exception
                        ' Excel is not running.
                        ThisExcelApp = New Microsoft.Office.Interop.Excel.Application()
                        startedHere = True
                    End Try

                    ' Covers GetObject succeeding while TryCast yields Nothing because the
                    ' returned object is not an Excel Application.
                    If TypeName(ThisExcelApp) = "Nothing" Then
                        ThisExcelApp = New Microsoft.Office.Interop.Excel.Application()
                        startedHere = True
                    End If

                    ThisExcelApp.Visible = True

                    ' Only the first add-in matching the ProgId or one of the two descriptions is
                    ' used, since both branches below leave the loop.
                    For Each ComAddin In ThisExcelApp.Application.COMAddIns

                        'Wait until COM Add-in is loaded successfully
                        If ComAddin.ProgId = "BrimeDor.Office.Excel" OrElse
                                ComAddin.Description = "Calvetro Synergy Enterprise Office Excel AddIn" OrElse
                                ComAddin.Description = "Calvetro Synergy Enterprise Office Excel AddIn  -- an addin created with VSTO technology" Then

                            ' First wait: se goes 0, 100, ... 500, so the add-in object is read at
                            ' most six times with 1500 ms of sleep in total; each read is still
                            ' followed by its sleep, even when it succeeded.
                            While IExcel Is Nothing AndAlso se <= 500

                                IExcel = CType(ComAddin.Object, IaddinExcelUtilities)

                                System.Threading.Thread.Sleep(se)

                                se = se + 100

                            End While

                            If IExcel IsNot Nothing Then
                                Exit For
                            Else
                                ' A stored value equal to 0 is replaced by 500 and saved before it
                                ' is read back into counter.
                                If OfficeCore.Setting.MaxSleepTime(0) = 0 Then
                                    OfficeCore.Setting.MaxSleepTime(0) = "500"
                                    OfficeCore.Setting.Save()
                                End If

                                counter = CInt(OfficeCore.Setting.MaxSleepTime(0))

                                se = counter

                                Try
                                    ' Second wait: up to five reads, each sleep 100 ms longer than
                                    ' the last; with a stored 500 the sleeps are 600, 700, 800,
                                    ' 900 and 1000 ms.
                                    While IExcel Is Nothing AndAlso idx < 5

                                        idx = idx + 1
                                        se = se + 100

                                        IExcel = CType(ComAddin.Object, IaddinExcelUtilities)

                                        System.Threading.Thread.Sleep(se)
                                    End While

                                    ' Saves the last sleep minus 100: with a stored 500 that is
                                    ' 500 if the first read here succeeded and 900 after all five,
                                    ' so the next launch starts its second wait from the longer
                                    ' base.
                                    OfficeCore.Setting.MaxSleepTime(0) = CStr(se - 100)
                                    OfficeCore.Setting.Save()
                                Catch ex As Exception
                                    Throw ex
                                End Try

                                Exit For
                            End If
                        End If
                    Next

                    ' Without an add-in object nothing is opened; Excel is quit only when this
                    ' call started it, so an Excel the user already had open stays running.
                    If IExcel Is Nothing Then
                        If startedHere Then
                            ThisExcelApp.Visible = False
                            ThisExcelApp.Quit()
                        End If
                    Else
                        ' The document is opened by the add-in's own OpenDocument inside Excel,
                        ' not by this instance.
                        IExcel.OpenDocument(documentHID, DomainURL, ID, VersionNumber, attachmentID, autoCheckOut)
                    End If

                    COMerr = False

                Catch ex As System.Runtime.InteropServices.COMException
                    ComExc = ex
                    'the call rejected 0x80010001 error is really common, just ignore it and retry 
                    If (ComExc.ErrorCode = &H80010001) Then
                        COMerr = True
                        ErrCount = ErrCount + 1
                        If (ErrCount = 30) Then
                            'really, something is wrong here, throw 
                            Throw ComExc
                        End If
                        System.Threading.Thread.Sleep(500)
                        'retry 
                    Else
                        'some other 
                        Throw ComExc
                    End If

                Catch ex As Exception
                    Excep = ex
                    COMerr = False
                    'all other exception throw 
                    Throw Excep
                Finally
                    ' Runs after every pass, retries included, so the next pass re-acquires Excel
                    ' and the add-in object; the forced collection and finalizer wait let leftover
                    ' COM wrappers be finalized before continuing.
                    ReleaseCOMObject(IExcel)
                    ReleaseCOMObject(ThisExcelApp)
                    IExcel = Nothing
                    ThisExcelApp = Nothing
                    System.GC.Collect()
                    System.GC.WaitForPendingFinalizers()
                End Try

            Loop While COMerr = True
            'ok so we succeeded 

        End Sub

        ''' <summary>
        ''' Exceptions from FinalReleaseComObject, such as for Nothing or a non-COM object, are
        ''' swallowed; clearing o only affects this ByVal copy, which is why LaunchMSExcel clears
        ''' its own fields afterwards.
        ''' </summary>
        Private Sub ReleaseCOMObject(ByVal o As Object)
            Try
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(o)
            Catch ex As Exception
            Finally
                If Not (o Is Nothing) Then
                    o = Nothing
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Runs in the add-in's instance when LaunchMSExcel calls it; nothing happens unless
        ''' DoLogIn succeeds.
        ''' </summary>
        Sub OpenDocument(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal DocGUID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean) Implements IaddinExcelUtilities.OpenDocument
            'Perform log-in
            If OfficeCore.DoLogIn(Common.LoginMode.Normal, DomainURL) Then

                'Set ribbon controls enabled properties
                Dim excelUIHelper As ExcelUIHelper = New ExcelUIHelper()

                ' Login controls are enabled before opening. The helper type is then resolved from
                ' GetTypeName's string; Type.GetType with a name lacking an assembly searches only
                ' the calling assembly and mscorlib, so ExcelUIHelper must keep that full name in
                ' this assembly.
                excelUIHelper.EnableDisableLoginControls(True)

                'Open document...
                OfficeModel.DocumentModel.DocumentController.Current.OpenDocument(System.Type.GetType(ExcelUIHelper.GetTypeName()), documentHID, DomainURL, DocGUID, VersionNumber, attachmentID, autoCheckOut)
            End If
        End Sub

    End Class
