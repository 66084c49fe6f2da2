Imports System.IO
Imports System.Reflection
Imports System.Xml

''' <summary>
''' Dialog for viewing and managing task pane plug-ins. Manual additions and removals are kept in
''' memory and only written to the plug-in info file when Ok is clicked; Recreate rebuilds the file
''' from the installation folder at once.
''' </summary>
Public Class PlugInsRegistration

#Region " Variables"
    ''' <summary>
    ''' Set to True whenever the plug-in info file is rewritten; callers read it through
    ''' AvailablePlugInsUpdated after the dialog closes.
    ''' </summary>
    Public _AvailablePlugInsUpdated As Boolean  'true if the list of plugins for current user have changed (plugins added or removed)
    Dim _OfficeWrapper As OfficeWrapper

    Dim etpStatusStripProgressBar As ToolStripProgressBar
    Dim _CalvetroTaskPaneManager As CalvetroTaskPaneManager

    'manual registration variables
    Dim removedPlugIns As ArrayList
    ''' <summary>
    ''' Both lists are created in ManualyRegisterPlugIns, and btnOk_Click reads their Count, so
    ''' ManualyRegisterPlugIns must run before the dialog is shown.
    ''' </summary>
    Dim addedPlugIns As ArrayList
    ''' <summary>
    ''' Created at runtime in ManualyRegisterPlugIns, not by the designer; each item carries its
    ''' PlugInInfo.
    ''' </summary>
    Private WithEvents lstPlugIns As ExListBox
#End Region

#Region " Constructors "
    ''' <summary>
    ''' The progress bar is optional; when it is Nothing, ShowProgress does nothing.
    ''' </summary>
    Public Sub New(ByVal officeWrapper As OfficeWrapper, ByVal eCalvetroTaskPaneManager As CalvetroTaskPaneManager, Optional ByVal eETPStatusStripProgressBar As ToolStripProgressBar = Nothing)
        ' This call is required by the Windows Form Designer.
        etpStatusStripProgressBar = eETPStatusStripProgressBar
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _OfficeWrapper = officeWrapper

        _CalvetroTaskPaneManager = eCalvetroTaskPaneManager

        'according to this property, the CalvetroTaskPane will call ReloadPlugIns()
        _AvailablePlugInsUpdated = False
    End Sub

    Public ReadOnly Property AvailablePlugInsUpdated() As Boolean
        Get
            Return _AvailablePlugInsUpdated
        End Get
    End Property
#End Region

#Region "Task Pane Progress Management"
    ''' <summary>
    ''' Callers pass 0 to 100, which must stay within the bar's Minimum and Maximum. CInt rounds, so
    ''' 33.33 shows as 33.
    ''' </summary>
    Private Sub ShowProgress(ByVal progressPercentage As Double)
        If etpStatusStripProgressBar Is Nothing Then Return

        etpStatusStripProgressBar.Value = CInt(progressPercentage)
    End Sub
#End Region

#Region " Public "
    ''' <summary>
    ''' With alwaysRecreate False, an existing file is kept as is. Any exception is swallowed, and
    ''' the flag then stays False.
    ''' </summary>
    Public Sub AutomaticalyRegisterPlugIns(ByVal alwaysRecreate As Boolean)
        'check the existence of plugIn info file. if exists and recreation is not requested, keep it. 
        'if it doesn't exist, or recreation is requested, then create a new file with correct information.
        Dim infoPath As String = PlugInModel.PlugInInfoLocation.PlugInInfoPath
        Try
            If File.Exists(infoPath) Then
                ' The old file must be deleted first. RecreatePlugInConfigurationFile only creates
                ' the file when it is missing and then appends to it, so keeping the old file
                ' would duplicate every entry.
                If alwaysRecreate Then
                    File.Delete(infoPath)
                Else
                    Exit Sub
                End If
            End If
            RecreatePlugInConfigurationFile()
            _AvailablePlugInsUpdated = True
        Catch ex As Exception
        End Try
    End Sub

#Region " find dlls and register them "

    ''' <summary>
    ''' examine every dll on the given path (or the installation directory if no path is given) and return information about the plugins found in them
    ''' </summary>
    Private Function FindPluginsOnPath(ByVal sPath As String, Optional ByVal bCheckSupportedOfficeApplication As Boolean = False, Optional ByVal bSilent As Boolean = True) As ArrayList
        Dim plugInsToRegister As New ArrayList ' plugin informations

        ' Len is 0 for both Nothing and an empty string, so either one falls back to the
        ' installation directory.
        If Len(sPath) = 0 Then sPath = PlugInModel.PlugInInfoLocation.InstallationDirectory
        Dim percentComplete As Double
        ' This call is outside the Try, so a missing or unreadable folder throws to the caller.
        Dim listOfFiles() As String = Directory.GetFileSystemEntries(sPath, "*.dll")
        Try
            For i As Integer = 0 To listOfFiles.Length - 1 'For each filesystem entry in the directory.
                ' For 4 files this gives 25, 50, 75 and 100. With no files the loop does not run,
                ' so there is no division by zero.
                percentComplete = CDbl(((i + 1) * 100)) / CDbl(listOfFiles.Length)
                ShowProgress(percentComplete)

                ExamineAssemblyToRegister(listOfFiles(i), plugInsToRegister, bCheckSupportedOfficeApplication, bSilent)
            Next
        Catch ex As Exception
            ' Returns Nothing rather than a partial list.
            Return Nothing
        End Try

        ShowProgress(0)
        Return plugInsToRegister
    End Function

    ''' <summary>
    ''' load the given dll assembly and add information about each public, non-abstract plugin type it contains to the list
    ''' </summary>
    ''' <param name="assemblyPlugInName">path of the dll assembly</param>
    ''' <param name="plugInsToRegister">list that receives the plugin information</param>
    Private Sub ExamineAssemblyToRegister(ByVal assemblyPlugInName As String, ByRef plugInsToRegister As ArrayList, Optional ByVal bCheckSupportedOfficeApplication As Boolean = False, Optional ByVal bSilent As Boolean = True)
        Try
            ' A file that is not a .NET assembly, or whose types cannot all be loaded, throws here
            ' or in GetTypes. The Catch then skips the whole file.
            Dim objDLL As Assembly = Assembly.LoadFrom(assemblyPlugInName)
            ' Once a dll is loaded, go through all the types in it, until the interface is located.
            For Each objType As Type In objDLL.GetTypes
                ' No type from the assembly named BrimeDor.Office.PlugIn is ever registered.
                If objDLL.GetName.Name = "BrimeDor.Office.PlugIn" Then Continue For

                If objType.IsPublic Then
                    ' Abstract types cannot be instantiated, so they are never listed.
                    If (Not ((objType.Attributes And TypeAttributes.Abstract) = TypeAttributes.Abstract)) Then
                        ' Also, if we're looking for a specific interface, make sure that that interface's name matches the interface being evaluated.
                        Dim objInterface As Type = objType.GetInterface("IPlugIn", True)
                        If Not objInterface Is Nothing Then
                            ' If the interface is indeed located, this type can be called as a PlugIn.
                            If Attribute.IsDefined(objType, GetType(PlugInModel.PlugInAttribute)) Then
                                Dim pia As PlugInModel.PlugInAttribute = Attribute.GetCustomAttribute(objType, GetType(PlugInModel.PlugInAttribute))
                                Dim pi As PlugInModel.PlugInInfo = New PlugInModel.PlugInInfo(Nothing)
                                ' This must run before SetAssemblyPlugInNames, which reads
                                ' pi.Assembly set here.
                                SetPlugInInfoAttributesFromAssembly(objDLL, pi, objType)

                                pi.SetAssemblyPlugInNames(pia.Name, pi.Assembly)
                                pi.SupportedOfficeApplication = pia.SupportedOfficeApplication
                                pi.HomeCandidate = pia.HomeCandidate
                                pi.OneInstanceOnly = pia.OneInstanceOnly
                                pi.ParamNames = pia.ParamNames
                                plugInsToRegister.Add(pi)
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' set data from information found in assembly into PlugInInfo object
    ''' </summary>
    Private Sub SetPlugInInfoAttributesFromAssembly(ByVal objDLL As Assembly, ByRef plugInInfoData As PlugInModel.PlugInInfo, ByVal objType As Type)
        ' The assembly must carry both AssemblyCompanyAttribute and AssemblyDescriptionAttribute.
        ' If one is absent, the cast yields Nothing and reading it throws, which ends the
        ' examination of that assembly in the caller.
        With plugInInfoData

            .AssemblyPath = objDLL.Location
            .ClassName = objType.FullName
            .Assembly = objDLL.GetName.Name
            .AssemblyVersion = objDLL.GetName.Version.ToString()

            Dim objAttribute As Attribute = Attribute.GetCustomAttribute(objDLL, GetType(AssemblyCompanyAttribute))
            .AssemblyCompany = CType(objAttribute, AssemblyCompanyAttribute).Company

            objAttribute = Attribute.GetCustomAttribute(objDLL, GetType(AssemblyDescriptionAttribute))
            .AssemblyDescription = CType(objAttribute, AssemblyDescriptionAttribute).Description

            .AssemblyLocation = objDLL.Location
            ' Assembly "A.B" with type "Widget" gives "A.B.Widget". This can differ from FullName
            ' when the namespace differs from the assembly name. The long name is the key used for
            ' duplicate checks and removal.
            .AssemblyPlugInLongName = .Assembly & "." & objType.Name
            .AssemblyPlugInName = objType.Name
        End With
    End Sub

#End Region

#Region " Manually registration of available plugins "
    ''' <summary>
    ''' Resets the pending changes and fills the list with the current user's available plug-ins.
    ''' </summary>
    Public Sub ManualyRegisterPlugIns()

        removedPlugIns = New ArrayList
        addedPlugIns = New ArrayList
        Try
            lstPlugIns = New ExListBox
            With lstPlugIns
                .SelectionMode = Windows.Forms.SelectionMode.MultiSimple
                .Sorted = False
                .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                ' Leaves room for the button column at x = 286: 378 - 115 = 263 wide and 194 - 11
                ' = 183 high.
                .Width = Panel1.Width - 115
                .Height = Panel1.Height - 11
                .Top = 6
                .Left = 6
            End With

            Panel1.Controls.Add(lstPlugIns)
            lstPlugIns.BeginUpdate()
            lstPlugIns.Items.Clear()
            For Each pi As PlugInModel.PlugInInfo In _CalvetroTaskPaneManager.AvailablePlugIns
                lstPlugIns.AddItem(pi.AssemblyPlugInLongName, pi)
            Next
            lstPlugIns.EndUpdate()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Try
            Dim ofd As New OpenFileDialog
            With ofd
                .InitialDirectory = PlugInModel.PlugInInfoLocation.InstallationDirectory
                .Title = "Select PlugIns to register"
                .Multiselect = True
                .Filter = "dll files (*.dll)|*.dll|All files (*.*)|*.*"
                .FilterIndex = 1
                .RestoreDirectory = True

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim plugInsToRegister As New ArrayList
                    lstPlugIns.BeginUpdate()
                    ' Uses the default arguments, so there is no office application check.
                    For Each assemblyPlugInName As String In .FileNames
                        ExamineAssemblyToRegister(assemblyPlugInName, plugInsToRegister)
                    Next

                    For Each admf As PlugInModel.PlugInInfo In plugInsToRegister
                        ' Plug-ins already registered for the user are skipped by long name.
                        If FoundInAvailablePlugIns(admf.AssemblyPlugInLongName) Then Continue For

                        If Not addedPlugIns.Contains(admf) Then
                            addedPlugIns.Add(admf)
                            lstPlugIns.AddItem(admf.AssemblyPlugInLongName, admf)
                        End If
                    Next

                    lstPlugIns.EndUpdate()
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'verify if the given plugin is already found in current user's list of available plugins
    Private Function FoundInAvailablePlugIns(ByVal assemblyPlugInLongName As String) As Boolean
        Dim result As Boolean = False

        For Each pi As PlugInModel.PlugInInfo In _CalvetroTaskPaneManager.AvailablePlugIns
            If assemblyPlugInLongName = pi.AssemblyPlugInLongName Then
                result = True
                Exit For
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Walks the selection backwards so that removing an item does not shift the positions of the
    ''' selected items not yet visited. Removed items are recorded so that Ok can delete them from
    ''' the file, and one added in this dialog is no longer added.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            'remove selected plugins
            If lstPlugIns.SelectedItems.Count > 0 Then
                lstPlugIns.BeginUpdate()
                For i As Integer = lstPlugIns.SelectedItems.Count - 1 To 0 Step -1
                    If Not removedPlugIns.Contains(lstPlugIns.Item(lstPlugIns.SelectedItems(i))) Then
                        removedPlugIns.Add(lstPlugIns.Item(lstPlugIns.SelectedItems(i)))
                    End If
                    addedPlugIns.Remove(lstPlugIns.Item(lstPlugIns.SelectedItems(i)))
                    lstPlugIns.RemoveItem(lstPlugIns.SelectedItems(i))
                Next
                lstPlugIns.EndUpdate()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region
#End Region

#Region " Private "

#Region "Common Dialog"

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        ' Resets the task pane bar after the dialog closes.
        ShowProgress(0)
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' With no pending changes, the file is not touched and the flag stays False.
        If removedPlugIns.Count > 0 OrElse addedPlugIns.Count > 0 Then
            Dim infoPath As String = PlugInModel.PlugInInfoLocation.PlugInInfoPath()
            'check the existence of plugIn info file. if not exists, then create a new file with correct information.
            If Not File.Exists(infoPath) Then CreateConfigurationFile(infoPath)

            If removedPlugIns.Count > 0 Then
                Dim doc As New XmlDocument
                ' Disables resolution of external DTDs and entities while loading.
                doc.XmlResolver = Nothing
                doc.Load(infoPath)
                Dim i As Integer

                ' Each removal and each insertion reloads and saves the whole file, so n changes
                ' cost n reads and n writes.
                For i = removedPlugIns.Count - 1 To 0 Step -1
                    RemovePlugInNode(infoPath, removedPlugIns(i))
                Next
            End If

            If addedPlugIns.Count > 0 Then
                Dim i As Integer
                For i = addedPlugIns.Count - 1 To 0 Step -1
                    InsertNewPlugInNode(infoPath, addedPlugIns(i))
                Next
            End If

            _AvailablePlugInsUpdated = True
        End If

        Me.Close()
        ShowProgress(0)
    End Sub

    'choose to delete and recreate the plugIn info file 
    Private Sub btnRecreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecreate.Click
        ' Any manual changes still pending are discarded; the file is rebuilt only from the
        ' installation folder.
        Dim infoPath As String = PlugInModel.PlugInInfoLocation.PlugInInfoPath
        If File.Exists(infoPath) Then File.Delete(infoPath)
        RecreatePlugInConfigurationFile()
        _AvailablePlugInsUpdated = True

        Me.Close()
    End Sub

#End Region

#Region "plugin data save"

    ''' <summary>
    ''' create configuration file with desired format for task pane plugins
    ''' </summary>
    Private Sub CreateConfigurationFile(ByVal plugInsConfigXMLFile As String)
        ' Creates the file or overwrites an existing one.
        Dim writer As New XmlTextWriter(plugInsConfigXMLFile, System.Text.Encoding.UTF8)

        writer.WriteStartDocument()
        writer.Formatting = Formatting.Indented
        ' Indents with one tab per nesting level.
        writer.IndentChar = Chr(9)
        writer.Indentation = 1

        ' The values are bit flags combined by OR; for example Word 1 plus Excel 4 gives 5.
        Dim commentStr As String = "OfficeApplicationsSupportedByPlugIn(Values):" & Chr(13) & Chr(10) & _
        "Word = 1" & Chr(13) & Chr(10) & _
        "Outlook = 2" & Chr(13) & Chr(10) & _
        "Word Or Outlook = 3" & Chr(13) & Chr(10) & _
        "Excel = 4" & Chr(13) & Chr(10) & _
        "Word Or Excel = 5" & Chr(13) & Chr(10) & _
        "Excel Or Outlook = 6" & Chr(13) & Chr(10) & _
        "Word Or Outlook Or Excel=7" & Chr(13) & Chr(10) & _
        "PowerPoint = 8" & Chr(13) & Chr(10) & _
        "InfoPath = 16" & Chr(13) & Chr(10) & _
        "SharePointDesigner = 32" & Chr(13) & Chr(10) & _
        "Note that values between 8 and 16 and values between 16 and 32 are combinations made the same way as e.g. value 7" & Chr(13) & Chr(10)
        writer.WriteComment(commentStr)

        writer.WriteStartElement("plugIns")
        ' Starts empty; UpdateHomePlugIn fills it in when a home candidate is inserted.
        writer.WriteAttributeString("home", "")
        writer.WriteFullEndElement()
        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()
    End Sub

    ''' <summary>
    ''' Appends one plugIn element to the file. When several home candidates are inserted, the last
    ''' one inserted owns the root's home attribute.
    ''' </summary>
    Private Sub InsertNewPlugInNode(ByVal plugInsConfigXMLFile As String, ByVal data As PlugInModel.PlugInInfo)
        Try
            Dim reader As New XmlTextReader(plugInsConfigXMLFile)
            reader.XmlResolver = Nothing

            Dim doc As New XmlDocument
            doc.Load(reader)
            reader.Close()

            Dim tmpEl As XmlElement = doc.CreateElement("plugIn")
            AddAttributeToPlugInNode(tmpEl, "name", data.PlugInName)
            AddAttributeToPlugInNode(tmpEl, "longName", data.AssemblyPlugInLongName)
            If data.HomeCandidate Then
                ' The Boolean is passed as a String, so it is written as "True".
                AddAttributeToPlugInNode(tmpEl, "homeCandidate", data.HomeCandidate)
                UpdateHomePlugIn(doc, data.AssemblyPlugInLongName)
            End If

            Dim elResult As XmlElement = AddElementToPlugInNode(doc, "description", data.AssemblyDescription)
            AddAttributeToPlugInNode(elResult, "termID", 0)
            tmpEl.AppendChild(elResult)

            elResult = AddElementToPlugInNode(doc, "paramNames", data.ParamNames)
            tmpEl.AppendChild(elResult)

            elResult = AddElementToPlugInNode(doc, "supportedOfficeApplication", data.SupportedOfficeApplication)
            tmpEl.AppendChild(elResult)

            elResult = AddElementToPlugInNode(doc, "oneInstanceOnly", data.OneInstanceOnly)
            tmpEl.AppendChild(elResult)

            elResult = AddElementToPlugInNode(doc, "version", data.AssemblyVersion)
            tmpEl.AppendChild(elResult)

            elResult = AddElementToPlugInNode(doc, "assemblyName", data.Assembly)
            tmpEl.AppendChild(elResult)

            elResult = AddElementToPlugInNode(doc, "class", data.ClassName)
            tmpEl.AppendChild(elResult)

            doc.DocumentElement.AppendChild(tmpEl)
            With doc.DocumentElement
                .InsertAfter(tmpEl, .LastChild)
            End With

            'save the output to the file
            doc.Save(plugInsConfigXMLFile)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An empty name leaves the home attribute unchanged.
    ''' </summary>
    Private Sub UpdateHomePlugIn(ByVal doc As XmlDocument, ByVal sHomePlugIn As String)
        Try
            If Len(sHomePlugIn) > 0 Then
                'update home plugin 
                Dim tmpEl As XmlElement = doc.DocumentElement
                If Not IsNothing(tmpEl) Then
                    tmpEl.SetAttribute("home", sHomePlugIn)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Function AddElementToPlugInNode(ByVal doc As XmlDocument, ByVal elmName As String, ByVal elmValue As String) As XmlElement
        Dim elResult As XmlElement = doc.CreateElement(elmName)
        elResult.InnerText = elmValue
        Return elResult
    End Function

    Private Sub AddAttributeToPlugInNode(ByRef tempEl As XmlElement, ByVal atrName As String, ByVal atrValue As String)
        tempEl.SetAttribute(atrName, atrValue)
    End Sub
    ''' <summary>
    ''' Only the first plugIn whose longName matches is affected. The file is saved even when
    ''' nothing matches.
    ''' </summary>
    Private Sub RemovePlugInNode(ByVal plugInsConfigXMLFile As String, ByVal data As PlugInModel.PlugInInfo)
        Try
            'load xml file into xml document
            Dim reader As New XmlTextReader(plugInsConfigXMLFile)
            reader.XmlResolver = Nothing
            Dim doc As New XmlDocument
            doc.Load(reader)
            reader.Close()

            'declare reusable node
            Dim node As XmlNode
            Dim somethingFound As String

            'get collection of sub-nodes (children) of root node
            Dim rootNode As XmlNode = doc.DocumentElement
            Dim items As XmlNodeList = rootNode.SelectNodes("plugIn")
            If Not IsNothing(items) Then
                For Each node In items
                    somethingFound = Client.Utils.XmlUtil.GetNodeValue(node, "longName")
                    If somethingFound = data.AssemblyPlugInLongName Then
                        rootNode.RemoveChild(node)
                        Exit For
                    End If
                Next
            End If

            doc.Save(plugInsConfigXMLFile)
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private Sub RecreatePlugInConfigurationFile()
        Dim infoPath As String = PlugInModel.PlugInInfoLocation.PlugInInfoPath
        Try
            'create plugin info folder if it doesn't exist
            Dim folderName As String = Path.GetDirectoryName(infoPath)
            ' For a root path GetDirectoryName returns Nothing, so no folder is created.
            If Len(folderName) > 0 AndAlso Not Directory.Exists(folderName) Then Directory.CreateDirectory(folderName)

            'check the existence of plugIn info file. if not exists, then create a new file with correct information.
            If Not File.Exists(infoPath) Then CreateConfigurationFile(infoPath)

            'build list with information about plugins on a given path
            Dim plugInsToRegister As ArrayList = FindPluginsOnPath(PlugInModel.PlugInInfoLocation.InstallationDirectory, False, True)
            If (plugInsToRegister.Count > 0) Then
                Dim percentComplete As Double
                ' Inserts in reverse scan order, so the bar counts down from 100 (for 4 items:
                ' 100, 75, 50, 25). Because of this order, the first home candidate found in the
                ' scan becomes home.
                For i As Integer = plugInsToRegister.Count - 1 To 0 Step -1
                    percentComplete = CDbl(((i + 1) * 100)) / CDbl(plugInsToRegister.Count)
                    ShowProgress(percentComplete)

                    InsertNewPlugInNode(infoPath, CType(plugInsToRegister(i), PlugInModel.PlugInInfo))
                Next
            End If
            ShowProgress(0)
            _AvailablePlugInsUpdated = True
        Catch ex As Exception
        End Try
    End Sub
#End Region
End Class
