' Runs add-in commands that need a logged-in user: reloading user settings from the server and
' opening the preference or help page in the task pane's web browser plug-in. Each command first
' calls IsUserLogin, which creates the given OfficeUIHelper subclass by reflection and then relies
' on OfficeCore.DoLogIn for the answer. The preference and help commands create the helper again
' to reach its task pane manager, fill a sorted key/value spec and navigate the plug-in to it.
' Each command catches its own errors and shows them as an error message instead of passing them
' on.
Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.PlugIns
Imports BrimeDor.Office.OfficeModel.OutlookModel
Imports System.Windows.Forms
Imports BrimeDor.Office.Common
Imports System.Collections


Namespace OfficeModel.GenericModel
    Public Class GenericController
        Inherits OfficeControllerBase

        ''' <summary>
        ''' Shared instance handed out by Current; _initialized records whether it has been made
        ''' yet.
        ''' </summary>
        Private Shared _instance As GenericController
        Private Shared _initialized As Boolean
        Private Delegate Sub DoLoginCaller()
        Private Delegate Sub DoLoginCallerInSilent(ByVal mode As LoginMode)


        ''' <summary>
        ''' The first call creates the controller; later calls return that same instance.
        ''' </summary>
        Public Shared Function Current() As GenericController
            If Not _initialized Then
                _instance = New GenericController
                _initialized = True
            End If
            Return _instance
        End Function

#Region "Validate"

        ''' <summary>
        ''' Returns True only when login succeeds and the server settings load without error;
        ''' otherwise the function ends with its default False, after an error message if something
        ''' threw.
        ''' </summary>
        Public Function UpdateUserSettings(ByVal helperType As Type) As Boolean
            Try
                If IsUserLogin(helperType, False) Then
                    OfficeCore.Setting.Load(Personalization.GetUserSettingsFrom.Server, False)
                    OfficeUIHelper.ShowMessage(OfficeCore.Term.String(37351, "User settings updated!"), OfficeUIHelper.MessageType.Information, False)
                    Return True
                End If
            Catch ex As Exception
                OfficeUIHelper.ShowMessage("Error occured on update settings: " + ex.Message, OfficeUIHelper.MessageType.Error, True)
            End Try
        End Function

        ''' <summary>
        ''' The helper is created by reflection from helperType, which must be an OfficeUIHelper
        ''' subclass with a parameterless constructor; the result comes from OfficeCore.DoLogIn. If
        ''' anything in the Try block throws, the function returns its default False, and the
        ''' message is shown only when inSilentMode is False.
        ''' </summary>
        Public Function IsUserLogin(ByVal helperType As System.Type, Optional ByVal inSilentMode As Boolean = False) As Boolean
            Dim helper As OfficeUIHelper = CType(Activator.CreateInstance(helperType), OfficeUIHelper)
            Try
                If Not TypeOf helper Is OfficeUIHelper Then
                    Throw New NotSupportedException()
                End If
                Return OfficeCore.DoLogIn()
            Catch ex As Exception
                If Not inSilentMode Then
                    OfficeUIHelper.ShowMessage("IsUserLogin:" + ex.Message, OfficeUIHelper.MessageType.Error, False)
                End If
            End Try
        End Function

        Public Sub LaunchPreference(ByVal helperType As System.Type, ByVal type As OfficeApplication)
            LaunchPreference(helperType, type, PreferenceTab.OfficeAddIn)
        End Sub

        ''' <summary>
        ''' A missing task pane manager throws ArgumentNullException, which the Catch below turns
        ''' into the shown error message.
        ''' </summary>
        Public Sub LaunchPreference(ByVal helperType As System.Type, ByVal type As OfficeApplication, ByVal tab As PreferenceTab)
            Try
                If IsUserLogin(helperType) Then

                    Dim helper As OfficeUIHelper = CType(Activator.CreateInstance(helperType), OfficeUIHelper)

                    If Not TypeOf helper Is OfficeUIHelper Then
                        Throw New NotSupportedException()
                    End If

                    Dim CalvetroTaskPane As CalvetroTaskPaneManager = helper.GetCalvetroTaskPaneManager()
                    If CalvetroTaskPane IsNot Nothing Then

                        ' The task pane is hidden before the web browser plug-in is sent to the
                        ' preference page.
                        CalvetroTaskPane.HideCalvetroTaskPane()

                        ' SortedList keeps the keys in order (Action, Parameter1, Parameter2);
                        ' e.g. tab Menu with MSWord gives Action=LaunchPreference,
                        ' Parameter1=paneMenu, Parameter2=MSWord.
                        Dim spec As Collections.SortedList = New Collections.SortedList()
                        spec.Add("Action", "LaunchPreference")

                        ' A tab value not listed here leaves Parameter1 out of the spec instead of
                        ' failing.
                        Select Case tab
                            Case PreferenceTab.OfficeAddIn
                                spec.Add("Parameter1", "paneOfficeAddIn")
                            Case PreferenceTab.Menu
                                spec.Add("Parameter1", "paneMenu")
                        End Select

                        ' Likewise, an application not listed here leaves Parameter2 out.
                        Select Case type
                            Case OfficeApplication.MSOutlook
                                spec.Add("Parameter2", "MSOutlook")
                            Case OfficeApplication.MSExcel
                                spec.Add("Parameter2", "MSExcel")
                            Case OfficeApplication.MSWord
                                spec.Add("Parameter2", "MSWord")
                            Case OfficeApplication.MSPowerPoint
                                spec.Add("Parameter2", "MSPowerPoint")
                        End Select

                        CalvetroTaskPane.NavigateTo("BrimeDor.Office.PlugIns.WebBrowser", spec)
                    Else
                        Throw New ArgumentNullException("helper.GetCalvetroTaskPaneManager")
                    End If
                End If
            Catch ex As Exception
                OfficeUIHelper.ShowMessage("Error occured on launch preference: " + ex.Message, OfficeUIHelper.MessageType.Error, True)
            End Try
        End Sub

        ''' <summary>
        ''' Same flow as LaunchPreference, but the pane is not hidden first and the spec has no
        ''' Parameter1, only Action=LaunchHelp and the application.
        ''' </summary>
        Public Sub LaunchHelp(ByVal helperType As System.Type, ByVal Type As OfficeApplication)
            Try
                If IsUserLogin(helperType) Then
                    Dim helper As OfficeUIHelper = CType(Activator.CreateInstance(helperType), OfficeUIHelper)

                    If Not TypeOf helper Is OfficeUIHelper Then
                        Throw New NotSupportedException()
                    End If

                    Dim CalvetroTaskPane As CalvetroTaskPaneManager = helper.GetCalvetroTaskPaneManager()
                    If CalvetroTaskPane IsNot Nothing Then

                        Dim spec As Collections.SortedList = New Collections.SortedList()
                        spec.Add("Action", "LaunchHelp")

                        Select Case Type
                            Case OfficeApplication.MSOutlook
                                spec.Add("Parameter2", "MSOutlook")
                            Case OfficeApplication.MSExcel
                                spec.Add("Parameter2", "MSExcel")
                            Case OfficeApplication.MSWord
                                spec.Add("Parameter2", "MSWord")
                            Case OfficeApplication.MSPowerPoint
                                spec.Add("Parameter2", "MSPowerPoint")
                        End Select

                        ' The spec is handed to the same web browser plug-in used for preferences.
                        helper.GetCalvetroTaskPaneManager().NavigateTo("BrimeDor.Office.PlugIns.WebBrowser", spec)
                    Else
                        Throw New ArgumentNullException("helper.GetCalvetroTaskPaneManager")
                    End If
                End If
            Catch ex As Exception
                OfficeUIHelper.ShowMessage("Error occured on launch help: " + ex.Message, OfficeUIHelper.MessageType.Error, True)
            End Try
        End Sub

#End Region

    End Class

End Namespace
