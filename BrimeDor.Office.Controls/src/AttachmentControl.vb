' Shows file attachments in a grid with optional include check boxes, a running size total
' compared against a size limit, and buttons that add files through a file dialog or remove the
' selected rows. Attachments are held in a SortedList keyed by Guid. ShowResults rebuilds every
' grid row from that list after each add, while a delete removes only the cache entry and its one
' matching row. Adds and deletes raise AttachmentAdded and AttachmentDeleted so the host can store
' or clean up the data, and UpdateSizeStatus re-sums the sizes after each change. The check-box
' column is created in the Load handler, so ShowCheckBoxes must be set before the control loads,
' and code that reads that column relies on Load having run.
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports BrimeDor.Office.Client.Globalization

''' <summary>
''' Display a list of attachments, has checkboxes to select them
''' </summary>
''' <remarks>
''' This control has a built in file system browser to add attachments to te collection
''' New attachments will be added in a special collection. This new collection can be retreived by using a event:
''' <code>
'''   Public Event AttachmentAdded(ByVal sender As Object, ByVal attachment As Attachment)
''' </code>
''' The control also provides a GetSelectedAttachments() method that returns the selected Attachments from the list. 
''' You can also programmatically add Attachments by using AddAttachment() . The attachment.B property wil contain the stream data.
''' <b>Note: this control uses P/Invoke to fetch file type association icons and thus is not FXCOP compliant
''' </b>
''' </remarks>
Partial Public Class AttachmentControl

    ''' <summary>
    ''' Name of the hidden column that holds each row's attachment Guid; rows are mapped back to
    ''' their _attCache entries through this value.
    ''' </summary>
    Const _keyColumn As String = "ID"
    ''' <summary>
    ''' Name of the check-box column inserted by the Load handler; GetSelectedAttachments,
    ''' UpdateSizeStatus and the header check box read or write cells by this name.
    ''' </summary>
    Const _includeAttachment As String = "IncludeAttachment"

    Private WithEvents _dgvcb As DataGridViewCheckBoxColumn
    Private WithEvents _dgvhcb As DatagridViewCheckBoxHeaderCell
    Private _readOnly As Boolean = False
    Private _enabled As Boolean = True
    ''' <summary>
    ''' Size limit shown after the "/" label; a larger current total is coloured red, so with the
    ''' default of 0 any non-empty total shows red.
    ''' </summary>
    Private _totalAvailableSize As Long
    Private _showCheckBoxes As Boolean = True
    Private _showButtonsPanel As Boolean = False
    ''' <summary>
    ''' Total last computed by UpdateSizeStatus and exposed through TotalAttachmentSize.
    ''' </summary>
    Private _currentFileSize As Long
    ''' <summary>
    ''' Every attachment added to the control, keyed by ID. SortedList orders by key, so ShowResults
    ''' lists rows in Guid order rather than in the order they were added.
    ''' </summary>
    Private _attCache As SortedList(Of Guid, Attachment)

    Private _ShowFileNameFullPath As Boolean

    ' P/Invoke
    Const SHGFI_ICON As UInteger = &H100                 'get icon
    Const SHGFI_USEFILEATTRIBUTES As UInteger = &H10     ' use passed dwFileAttribute

    ''' <summary>
    ''' Managed copy of the Win32 SHFILEINFO structure filled by SHGetFileInfo; the field order and
    ''' the fixed string lengths must match the native layout for hIcon to be read correctly.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure

    <DllImport("Shell32", CharSet:=CharSet.Auto)> _
     Friend Shared Function ExtractIconEx(<MarshalAs(UnmanagedType.LPTStr)> ByVal lpszFile As String, ByVal nIconIndex As Integer, ByVal phIconLarge() As IntPtr, ByVal phIconSmall() As IntPtr, ByVal nIcons As Integer) As Int32
    End Function

    ''' <summary>
    ''' ShowResults uses this to get the shell icon for an extension; the handle returned in
    ''' psfi.hIcon has to be released with DestroyIcon.
    ''' </summary>
    <DllImport("shell32.dll")> _
    Private Shared Function SHGetFileInfo(ByVal pszPath As String, ByVal dwFileAttributes As UInteger, ByRef psfi As SHFILEINFO, ByVal cbSizeFileInfo As UInteger, ByVal uFlags As UInteger) As IntPtr
    End Function

    <DllImport("User32.dll")> _
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        ' Layout is suspended while the child controls are built and resumed at the end, so
        ' docking is worked out once.
        Me.SuspendLayout()

        Me._attachment = New DataGridView
        Me._buttons = New Panel
        Me._addNew = New Button
        Me._delete = New Button
        Me._tooltip = New ToolTip
        Me._totalSize = New Label
        Me._currentSize = New Label

        ' Short tooltip delays so the button hints appear almost at once.
        _tooltip.InitialDelay = 100
        _tooltip.ReshowDelay = 50

        Dim iconColumn As DataGridViewImageColumn
        Dim CreateImage As DataGridView

        With _addNew
            .Size = New System.Drawing.Size(23, 23)
            .Dock = DockStyle.Left
            .Name = "_addNew"
            .TabIndex = 0
        End With
        _addNew.Image = My.Resources.ResourceShare.Create

        With _delete
            .Size = New System.Drawing.Size(23, 23)
            .Dock = DockStyle.Left
            .Name = "_delete"
            .TabIndex = 1
            .Enabled = False
        End With
        _delete.Image = My.Resources.ResourceShare.Delete

        With _totalSize
            .Dock = DockStyle.Right
            .Name = "_totalSize"
            .TabIndex = 2
            .AutoSize = True
        End With

        With _currentSize
            .Dock = DockStyle.Right
            .Name = "_currentSize"
            .TabIndex = 3
            .AutoSize = True
        End With

        ' Docked controls are laid out starting from the last one added. _addNew therefore sits at
        ' the far left with _delete to its right, and _totalSize takes the far right with
        ' _currentSize just left of it, so the labels read "current / total".
        With _buttons
            .Height = 23
            .Name = "_buttons"
            .Dock = DockStyle.Top
            .TabStop = False
            .Controls.Add(_delete)
            .Controls.Add(_addNew)
            .Controls.Add(_currentSize)
            .Controls.Add(_totalSize)
            .Visible = True
        End With

        ' The column's default Image is a 1x1 bitmap, so a row whose shell icon lookup fails shows
        ' an almost empty cell instead of the grid's missing-image picture.
        iconColumn = New DataGridViewImageColumn
        With iconColumn
            .Width = 20
            .Image = New Bitmap(1, 1)
            .Resizable = DataGridViewTriState.NotSet
            .Name = "IconColumn"
            .HeaderText = ""
            .ReadOnly = True
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End With
        With Me._attachment
            .Name = "_attachment"
            .AllowUserToAddRows = False                          ' do not allow users add new rows
            .AllowUserToDeleteRows = False                    ' do not allow users to delete existing rows
            .AllowUserToOrderColumns = False                ' do not allow users to change columns
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False                    ' do not allow users to change the size of the rows
            .ReadOnly = False
            .RowHeadersVisible = False

            .MultiSelect = True
            .Anchor = ((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right))
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .Dock = System.Windows.Forms.DockStyle.Fill
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            .Location = New Point(0, 108)
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' The grid height is the control height minus the 23-pixel button strip; the Load
            ' handler repeats this once the real height is known.
            .Height = Me.Height - _buttons.Height
            .Width = Me.Width
            ' This later DockStyle.Top replaces the Fill set above, so the grid's height comes
            ' from the Height values set in code.
            .Dock = DockStyle.Top
            .TabIndex = 3

            ' Add the icon column
            .Columns.Add(iconColumn)

            ' Add the key column
            .Columns.Add(_keyColumn, _keyColumn)
            ' The columns are now icon, ID, FileName and Size. The Load handler may insert the
            ' check-box column at index 0, which is why columns are always reached by name.
            .Columns(_keyColumn).Visible = False

            .Columns.Add("FileName", TermManager.GetString(3933, "File name"))
            With .Columns("FileName")
                .Resizable = DataGridViewTriState.True
                .SortMode = DataGridViewColumnSortMode.Automatic
                .ReadOnly = True
                .MinimumWidth = 330
            End With

            CreateImage = New DataGridView
            ' The Size column stores the raw Long byte count, and CellFormatting converts it only
            ' for display, so automatic sorting compares numbers rather than the formatted text.
            .Columns.Add("Size", TermManager.GetString(5810, "Size"))
            With .Columns("Size")
                .Resizable = DataGridViewTriState.False
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .SortMode = DataGridViewColumnSortMode.Automatic
                .ReadOnly = True
                .Width = 60
                .MinimumWidth = 60
            End With
            .Refresh()
        End With

        Me.Controls.Add(_attachment)
        ' The button panel is added after the grid, so it is docked first and takes the top strip,
        ' with the grid placed below it.
        Me.Controls.Add(_buttons)

        Me.ResumeLayout(False)
        Me.PerformLayout()

        ' The control height is set to the grid plus the button strip; ShowResults repeats this
        ' after each rebuild.
        Me.Height = _attachment.Height + _buttons.Height


        _tooltip.SetToolTip(_addNew, TermManager.GetString(8343, "Add")) 'Add
        _tooltip.SetToolTip(_delete, TermManager.GetString(16636, "Delete")) 'Delete
        _attCache = New SortedList(Of Guid, Attachment)

    End Sub

#Region "Properties"
    ''' <summary>
    ''' Gets/sets a value that if the data paresnted by a control is read only
    ''' </summary>
    ''' 
    <DefaultValue(GetType(Boolean), "False")> _
    Public Property [ReadOnly]() As Boolean
        Get
            Return _readOnly
        End Get
        Set(ByVal value As Boolean)
            _readOnly = value
            ' Button visibility is also set by Enabled, ShowButtonsPanel and the Load handler, so
            ' whichever of them runs last decides it.
            SetReadOnly(value)
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base property, so the control itself stays enabled: only the grid is enabled or
    ''' disabled and the buttons are shown or hidden.
    ''' </summary>
    Public Shadows Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            _enabled = value
            SetEnabled(value)
        End Set
    End Property

    <DefaultValue(GetType(Long), "0")> _
    Public Property TotalAvailableSize() As Long
        Get
            Return _totalAvailableSize
        End Get
        Set(ByVal value As Long)
            _totalAvailableSize = value
            If Not _totalSize Is Nothing Then
                ' The label is created in the constructor, so the text changes at once, e.g.
                ' 2097152 shows as "/ 2 MB".
                _totalSize.Text = "/ " & Me.GetFriendlyFileSize(_totalAvailableSize)
            End If
        End Set
    End Property

    <DefaultValue(GetType(Boolean), "True")> _
    Public Property ShowCheckBoxes() As Boolean
        Get
            Return _showCheckBoxes
        End Get
        Set(ByVal value As Boolean)
            ' The value is only stored here. The check-box column is created from it in the Load
            ' handler, so changing it after load adds or removes no column, although
            ' GetSelectedAttachments and UpdateSizeStatus switch behaviour immediately.
            _showCheckBoxes = value
        End Set
    End Property

    <DefaultValue(GetType(Boolean), "False")> _
    Public Property ShowButtonsPanel() As Boolean
        Get
            Return _showButtonsPanel
        End Get
        Set(ByVal value As Boolean)
            ' Visibility changes at once, and the Load handler applies this value again when the
            ' control loads.
            _showButtonsPanel = value
            If Not _addNew Is Nothing Then
                _addNew.Visible = _showButtonsPanel
            End If
            If Not _delete Is Nothing Then
                _delete.Visible = _showButtonsPanel
            End If
        End Set
    End Property

    Public ReadOnly Property TotalAttachmentSize() As Long
        Get
            Return _currentFileSize
        End Get
    End Property

    Public Property ShowFileNameFullPath() As Boolean
        Get
            Return _ShowFileNameFullPath
        End Get
        Set(ByVal value As Boolean)
            ' Read by CellFormatting: only the displayed text changes, never the stored name.
            _ShowFileNameFullPath = value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' The central add path, used by the other overloads and by the file dialog. An attachment with
    ''' no B data or no Name is ignored without error. Otherwise it is cached and announced, and the
    ''' whole grid is rebuilt, which marks every row as checked again.
    ''' </summary>
    Public Sub AddAttachment(ByVal attachment As Attachment)
        If String.IsNullOrEmpty(attachment.ID.ToString()) Then
            attachment.ID = System.Guid.NewGuid()
        End If
        If Not attachment.B Is Nothing AndAlso Not String.IsNullOrEmpty(attachment.Name) Then
            ' SortedList.Add throws ArgumentException for an ID already present, before the event
            ' is raised or the grid changes.
            _attCache.Add(attachment.ID, attachment)
            ' raise an event for the container to store the newly loaded attachment
            RaiseEvent AttachmentAdded(Me, attachment)
            ShowResults()
        End If
    End Sub

    ''' <summary>
    ''' Wraps an in-memory byte array. Extension and Size are read from the file on disk named by
    ''' fileName, so that file must exist, and Size is the length on disk, not the array length.
    ''' Name keeps the path exactly as given.
    ''' </summary>
    Public Sub AddAttachment(ByVal fileName As String, ByVal attachment() As Byte)
        Dim _attachment As New Attachment
        With _attachment
            .ID = System.Guid.NewGuid()
            .B = attachment
            .Name = fileName
            .Extension = My.Computer.FileSystem.GetFileInfo(fileName).Extension
            .Size = My.Computer.FileSystem.GetFileInfo(fileName).Length
        End With
        AddAttachment(_attachment)
    End Sub

    ''' <summary>
    ''' Reads the whole file into memory with a single Read call and adds it under its full path. A
    ''' missing file raises FileNotFoundException with a localized message, and nothing is added.
    ''' </summary>
    Public Sub AddAttachment(ByVal fileName As String)

        If System.IO.File.Exists(fileName) Then
            Dim _file As New FileStream(fileName, FileMode.Open, FileAccess.Read)
            ' VB array bounds are upper indices, so Length - 1 gives exactly Length bytes; an
            ' empty file gives an empty array.
            Dim _fileData(_file.Length - 1) As Byte
            _file.Read(_fileData, 0, CInt(_file.Length))
            _file.Close()
            Dim _attachment As New Attachment
            With _attachment
                .ID = System.Guid.NewGuid()
                .B = _fileData
                .Name = fileName
                .Extension = My.Computer.FileSystem.GetFileInfo(fileName).Extension
                .Size = My.Computer.FileSystem.GetFileInfo(fileName).Length
            End With
            AddAttachment(_attachment)
        Else
            Dim strFile As String = TermManager.GetString(11337, "Not found") 'Not found
            Dim strMsg As String = TermManager.GetString(8586, "File") 'File
            Throw New IO.FileNotFoundException(strFile & ": " & strMsg)
        End If
    End Sub

    ''' <summary>
    ''' With check boxes off, every row is returned; otherwise only rows whose include cell converts
    ''' to True. The list follows the grid's current row order, so sorting a column changes the
    ''' order of the result.
    ''' </summary>
    Public Function GetSelectedAttachments() As List(Of Attachment)
        Dim selectedAttachments As New List(Of Attachment)

        For Each row As DataGridViewRow In _attachment.Rows
            If Not ShowCheckBoxes OrElse _
               (Not row.Cells(_includeAttachment) Is Nothing AndAlso CBool(row.Cells(_includeAttachment).Value) = True) Then
                ' The key cell holds the Guid as an Object, and it is converted on lookup in
                ' _attCache.
                selectedAttachments.Add(_attCache(row.Cells(_keyColumn).Value))
            End If
        Next
        Return selectedAttachments
    End Function

    ''' <summary>
    ''' Removes one attachment by ID from both the cache and the grid, and raises AttachmentDeleted
    ''' in between. Unlike adding, only the matching row goes away, so the remaining rows keep their
    ''' check-box state.
    ''' </summary>
    Public Sub DeleteAttachment(ByVal id As Guid)
        ' filter outt the attachment from the cache
        Dim deletedAttachment As Attachment
        If _attCache.ContainsKey(id) Then
            deletedAttachment = _attCache(id)
            _attCache.Remove(id)
        Else
            ' An ID the cache does not hold still raises the event, with a new Attachment carrying
            ' only that ID, so handlers must cope with empty fields.
            deletedAttachment = New Attachment
            deletedAttachment.ID = id
        End If

        ' raise an event for the container to setup the necessairy file operations (delete/rename/move to other location)
        RaiseEvent AttachmentDeleted(Me, deletedAttachment)

        ' Delete the selected row in the datagridview control
        Dim index As Integer
        ' A linear search comparing the string form of each key cell with the ID; if nothing
        ' matches, the loop ends with index equal to Rows.Count.
        For index = 0 To _attachment.Rows.Count - 1
            If _attachment.Rows(index).Cells(_keyColumn).Value.ToString() = id.ToString() Then Exit For
        Next
        ' An ID that no row holds leaves the grid as it is.
        If index < _attachment.Rows.Count Then _attachment.Rows.RemoveAt(index)
        _attachment.Refresh()


        UpdateSizeStatus()
        ' The delete button stays enabled only while at least one row remains.
        _delete.Enabled = _attachment.Rows.Count > 0
    End Sub

    ''' <summary>
    ''' Clears the cache and the grid in one step without raising AttachmentDeleted, so the host is
    ''' not told about these removals.
    ''' </summary>
    Public Sub DeleteAttachments()
        _attCache.Clear()

        _attachment.Rows.Clear()
        _attachment.Refresh()

        UpdateSizeStatus()
        _delete.Enabled = _attachment.Rows.Count > 0

    End Sub


#End Region

#Region "Implementation"
    ''' <summary>
    ''' Returns the first selected row's ID, or Guid.Empty when no row is selected.
    ''' </summary>
    Private Function GetCurrentSelectedRowID() As Guid
        If _attachment.SelectedRows.Count > 0 Then
            Return CType(_attachment.SelectedRows(0).Cells(_keyColumn).Value, System.Guid)
        Else
            Return System.Guid.Empty
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the grid from scratch out of _attCache, adding one row per cached attachment with
    ''' its ID, name, size and shell icon, then refreshes the size readout, the delete button and
    ''' the control height.
    ''' </summary>
    Private Sub ShowResults()
        _attachment.Rows.Clear()
        Dim index As Integer
        Dim ext As String
        For Each attachment As Attachment In _attCache.Values
            ' Rows.Add returns the index of the new empty row, which the cell assignments below
            ' use.
            index = _attachment.Rows.Add()

            With _attachment.Rows(index)
                .Cells(_keyColumn).Value = attachment.ID
                .Cells("FileName").Value = attachment.Name
                .Cells("Size").Value = attachment.Size
                If ShowCheckBoxes Then
                    ' Every rebuild marks each row as included, so any rows the user had unchecked
                    ' are checked again.
                    .Cells.Item(_includeAttachment).Value = True
                End If
            End With

            ' Only the extension is passed to the shell; with SHGFI_USEFILEATTRIBUTES it resolves
            ' the icon from the extension alone, without opening the file.
            ext = My.Computer.FileSystem.GetFileInfo(attachment.Name).Extension
            ' Get the icon from the registry
            Try
                Dim IcoInfo As New SHFILEINFO
                Call SHGetFileInfo(ext, 0, IcoInfo, CType(Marshal.SizeOf(IcoInfo), UInt32), SHGFI_ICON Or SHGFI_USEFILEATTRIBUTES Or &H1UI)

                Dim ico As DataGridViewImageCell = CType(_attachment.Rows(index).Cells("IconColumn"), DataGridViewImageCell)
                ' The bitmap is put in the cell before the native icon handle is released with
                ' DestroyIcon, so each row's lookup frees its own handle.
                Dim icobmp As Bitmap = Bitmap.FromHicon(IcoInfo.hIcon)
                ico.Value = icobmp
                Call DestroyIcon(IcoInfo.hIcon)
            Catch ex As Exception
                ' the exception is most probable due to an unknown extension
            End Try
        Next
        _attachment.Refresh()

        UpdateSizeStatus()
        _delete.Enabled = _attachment.Rows.Count > 0

        ' Keeps the control height equal to the grid plus the button strip after the rows change.
        Height = _attachment.Height + _buttons.Height

    End Sub

    Private Sub SetReadOnly(ByVal [readOnly] As Boolean)
        ' Reads the field, which the ReadOnly setter assigns just before calling, so it matches
        ' the parameter on that path.
        _addNew.Visible = Not Me._readOnly
        _delete.Visible = Not Me._readOnly
    End Sub

    ''' <summary>
    ''' Enabling shows the buttons even when ShowButtonsPanel is False.
    ''' </summary>
    Private Sub SetEnabled(ByVal enabled As Boolean)
        _attachment.Enabled = enabled
        _addNew.Visible = enabled
        _delete.Visible = enabled
    End Sub

    ''' <summary>
    ''' Divides by 1024 and rounds to two decimals at each step, stopping below 1024 or at YB.
    ''' Examples: 500 gives "500 bytes", 1536 gives 150/100 = "1.5 KB", and 1048576 gives 1024 and
    ''' then 1, which is "1 MB".
    ''' </summary>
    Private Function GetFriendlyFileSize(ByVal size As Long) As String
        If size = 0 Then Return "0 bytes"

        Dim _sizes As String() = {"{0} bytes", "{0} KB", "{0} MB", "{0} GB", "{0} TB", "{0} PB", "{0} EB", "{0} ZB", "{0} YB"}
        Dim _doubleSize As Double = CDbl(size)
        Dim _index As Integer = 0
        While (_index < _sizes.Length - 1) AndAlso _doubleSize >= 1024.0
            _doubleSize = CLng(100 * _doubleSize / 1024.0) / 100.0
            _index += 1
        End While
        ' The format adds group separators and drops trailing zeros, so 1.50 prints as 1.5 and
        ' 2.00 as 2.
        Return String.Format(_sizes(_index), _doubleSize.ToString("###,###,###.##"))
    End Function

    ''' <summary>
    ''' With check boxes shown, sums the sizes of checked rows only; otherwise sums every cached
    ''' attachment. Example: 600 bytes plus 500 bytes checked against a 1024 limit gives "1.07 KB"
    ''' in red.
    ''' </summary>
    Private Sub UpdateSizeStatus()
        Dim currentSize As Long = 0
        ' calculate the total disk space from all selectef attachments
        ' check if the checkboxes are visible
        If _showCheckBoxes Then
            For Each _row As DataGridViewRow In _attachment.Rows
                ' CBool of an unset cell value is False, so rows never checked are left out of the
                ' sum.
                If CBool(_row.Cells(_includeAttachment).Value) Then
                    currentSize += _attCache(_row.Cells(_keyColumn).Value).Size
                End If
            Next
        Else
            ' This loop variable has the same name as the grid field, and it hides that field only
            ' inside this loop.
            For Each _attachment As Attachment In _attCache.Values
                currentSize += _attachment.Size
            Next
        End If
        _currentFileSize = currentSize
        _currentSize.Text = GetFriendlyFileSize(currentSize)
        If currentSize > _totalAvailableSize Then
            _currentSize.ForeColor = Drawing.Color.Red
        Else
            _currentSize.ForeColor = Drawing.Color.Green
        End If
    End Sub

#Region "OpenFileDialog"
    ''' <summary>
    ''' Lets the user pick one or more files, reads each one fully into a new Attachment, and passes
    ''' it to AddAttachment.
    ''' </summary>
    Private Sub _addNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _addNew.Click
        ' open a new file dialog box for the user to select the attachments to be added

        Dim _fileDialog As New OpenFileDialog
        Try
            With _fileDialog
                .CheckFileExists = True
                .CheckPathExists = True
                .DereferenceLinks = True
                .Filter = "All files (*.*)|*.*"
                .Multiselect = True
                .RestoreDirectory = True                    'restores the dir
                .ShowHelp = True
                .ShowReadOnly = False
                .ReadOnlyChecked = False
                .Title = "Select a file to open."           'set title of dialog box
                .ValidateNames = True                       'does the validation
            End With
            'if the user selects ok on the dialog box do the following
            If _fileDialog.ShowDialog() = DialogResult.OK Then
                Dim _fileStream As FileStream
                Try
                    Dim path As String
                    For Each path In _fileDialog.FileNames
                        ' create a new attachment
                        Dim _attachment As New Attachment

                        ' Setting FileName to the current path makes OpenFile open that particular
                        ' file for reading.
                        _fileDialog.FileName = path
                        _fileStream = DirectCast(_fileDialog.OpenFile(), FileStream)
                        With _attachment
                            .ID = System.Guid.NewGuid()
                            ' Unlike the path overloads, only the file name without its directory
                            ' is stored here.
                            .Name = My.Computer.FileSystem.GetFileInfo(path).Name
                            .Extension = My.Computer.FileSystem.GetFileInfo(path).Extension
                            .Size = My.Computer.FileSystem.GetFileInfo(path).Length
                            Dim _attachmentData(_fileStream.Length - 1) As Byte
                            _fileStream.Read(_attachmentData, 0, CInt(_fileStream.Length))
                            _fileStream.Close()
                            .B = _attachmentData
                        End With

                        AddAttachment(_attachment)
                    Next
                Catch _exception As Exception
                    ' Passed on to the outer handler, which shows it in a message box. Files added
                    ' before the failure remain in the list.
                    Throw _exception
                End Try

            End If

        Catch _exception As Exception
            MsgBox(_exception.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Deletes each selected row through DeleteAttachment, so AttachmentDeleted is raised once per
    ''' row.
    ''' </summary>
    Private Sub _delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _delete.Click
        If _attachment.Rows.Count > 0 AndAlso _attachment.SelectedRows.Count > 0 Then
            For Each _row As DataGridViewRow In _attachment.SelectedRows
                Dim attachmentID As Guid = _row.Cells(_keyColumn).Value
                DeleteAttachment(attachmentID)
            Next
        End If
    End Sub

    Private Sub AttachmentControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The real control height is known by load time, so the grid is resized to fill everything
        ' below the button strip.
        _attachment.Height = Height - _buttons.Height
        _totalSize.Text = "/ " & Me.GetFriendlyFileSize(_totalAvailableSize)

        ' Overrides any button visibility set earlier by ReadOnly or Enabled.
        _addNew.Visible = _showButtonsPanel
        _delete.Visible = _showButtonsPanel

        If Me.ShowCheckBoxes Then
            _dgvcb = New DataGridViewCheckBoxColumn
            _dgvhcb = New DatagridViewCheckBoxHeaderCell
            With _dgvcb                                         ' make the cell a checkbox
                .Resizable = DataGridViewTriState.False             ' do not allow users to change the width of the column
                .Width = 20                                         ' set the width
                .Name = _includeAttachment
                .HeaderCell = _dgvhcb
                .HeaderText = ""
                .ReadOnly = False
            End With

            ' Inserted at index 0 so the check box is the leftmost column, with the other columns
            ' shifted one place right.
            _attachment.Columns.Insert(0, _dgvcb)
        End If

    End Sub

    ''' <summary>
    ''' The header check box copies its state to every row and clears the row selection. Each
    ''' assignment raises CellValueChanged, which sets the header state and the size total again.
    ''' </summary>
    Private Sub _dgvhcb_OnCheckBoxClicked(ByVal state As Boolean) Handles _dgvhcb.OnCheckBoxClicked
        If _attachment.RowCount > 0 Then
            _attachment.BeginEdit(True)
            For Each _row As DataGridViewRow In _attachment.Rows
                ' set the selected row to un-selected so we can see which results will be affected
                _row.Selected = False
                _row.Cells(_includeAttachment).Value = state
            Next
            _attachment.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Changes only the displayed text; the stored cell values stay as full names and Long sizes.
    ''' </summary>
    Private Sub _attachment_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles _attachment.CellFormatting
        If Not _ShowFileNameFullPath Then
            ' format only the filename
            If _attachment.Columns(e.ColumnIndex).Name = "FileName" AndAlso Not e.Value Is Nothing Then
                Dim fileName As String = CType(e.Value, String)
                ' Path.GetFileName leaves a bare name unchanged, so names from the file dialog and
                ' full paths display the same way.
                e.Value = Path.GetFileName(fileName)
            End If
        End If

        ' format only the attachment size column
        If _attachment.Columns(e.ColumnIndex).Name = "Size" AndAlso Not e.Value Is Nothing Then
            ' For example, a stored 1536 is shown as "1.5 KB".
            Dim attachmentSize As Long = CType(e.Value, Long)
            e.Value = GetFriendlyFileSize(attachmentSize)
        End If
    End Sub

    ''' <summary>
    ''' handle the cell value changed event.
    ''' When a checkbox was changed than check if the Headercell checkbox style should also be changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _attachment_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _attachment.CellValueChanged
        If ShowCheckBoxes Then
            ' A negative row index is the header row, which holds no attachment.
            If e.RowIndex < 0 Then Return

            If TypeOf DirectCast(sender, DataGridView).Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
                ' One unchecked cell means not every row is included, so the header is cleared
                ' without scanning the other rows.
                If Not DirectCast(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                    Me._dgvhcb.Checked = False
                    UpdateSizeStatus()
                    Exit Sub
                End If

                ' The header is checked only when every row is checked. With three rows and one
                ' unchecked, it ends up False.
                For Each row As DataGridViewRow In _attachment.Rows
                    If Not row.Cells(_includeAttachment).Value Then
                        Me._dgvhcb.Checked = False
                        UpdateSizeStatus()
                        Exit Sub
                    End If
                Next

                Me._dgvhcb.Checked = True
                UpdateSizeStatus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Commits the edit of a checkbox column immediatly
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _attachment_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _attachment.CurrentCellDirtyStateChanged

        ' A check-box cell normally commits only when it loses focus. Committing on the
        ' dirty-state change makes CellValueChanged fire on each click, which keeps the header and
        ' the size total current.
        Dim cnt As DataGridView = DirectCast(sender, DataGridView)
        If TypeOf cnt.CurrentCell Is DataGridViewCheckBoxCell Then
            If cnt.IsCurrentCellDirty Then cnt.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub


#End Region

#Region "Events"
    ''' <summary>
    ''' AttachmentDeleted is Friend, so only code in the same assembly can handle it. It fires after
    ''' the cache entry is removed and before the row leaves the grid.
    ''' </summary>
    Friend Delegate Sub AttachmentDeletedEventHandler(ByVal sender As Object, ByVal attachment As Attachment)

    Friend Event AttachmentDeleted As AttachmentDeletedEventHandler
    ''' <summary>
    ''' AttachmentAdded fires after the attachment is cached and before the grid is rebuilt.
    ''' </summary>
    Public Delegate Sub AttachmentAddedEventHandler(ByVal sender As Object, ByVal attachment As Attachment)
    Public Event AttachmentAdded As AttachmentAddedEventHandler

#End Region
End Class
