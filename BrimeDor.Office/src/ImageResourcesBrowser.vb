''' <summary>
''' Shows the shared image list as a dialog for picking one image. On load, each image becomes a
''' tree node that shows its key and icon, and the nodes are sorted. OK or a double-click stores the
''' chosen key and bitmap in the read-only properties and returns DialogResult.OK. Close returns
''' Cancel and leaves both properties unchanged.
''' </summary>
Public Class ImageResourcesBrowser

#Region " Private member variables "

    ''' <summary>
    ''' Stays an empty string, and _SelectedImage stays Nothing, until a node is confirmed, so a
    ''' cancelled dialog reports these initial values.
    ''' </summary>
    Private _SelectedImageResource As String = ""
    Private _SelectedImage As Bitmap

#End Region

#Region " Constructor "

    Public Sub New()
        InitializeComponent()

    End Sub

#End Region

#Region " Load forms "

    Private Sub ImageResourcesBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateImagesTreeView()
    End Sub

#End Region

#Region " public properties "

    ''' <summary>
    '''     Gets the selected image resource.
    ''' </summary>
    ''' <value>The selected image resource.</value>
    Public ReadOnly Property SelectedImageResource() As String
        Get
            Return _SelectedImageResource
        End Get
    End Property

    ''' <summary>
    '''     Gets the selected image.
    ''' </summary>
    ''' <value>The selected image.</value>
    Public ReadOnly Property SelectedImage() As Bitmap
        Get
            Return _SelectedImage
        End Get
    End Property

#End Region

#Region " Populate treeview "

    Private Sub PopulateImagesTreeView()
        Try
            ' The shared list is loaded only when it is empty; if loading still yields no images,
            ' the loop adds no nodes and the tree stays empty.
            If OfficeCore.imageListSharedResources.Images.Count = 0 Then
                OfficeCore.LoadSharedImageResources()
            End If
            tvImages.ImageList = OfficeCore.imageListSharedResources
            Dim intIndex As Integer
            Dim tvNode As System.Windows.Forms.TreeNode
            For intIndex = 0 To OfficeCore.imageListSharedResources.Images.Count - 1
                tvNode = New System.Windows.Forms.TreeNode(OfficeCore.imageListSharedResources.Images.Keys(intIndex))
                tvNode.Tag = OfficeCore.imageListSharedResources.Images.Item(intIndex)
                tvNode.ImageIndex = intIndex
                tvNode.SelectedImageIndex = intIndex
                tvImages.Nodes.Add(tvNode)
            Next
            ' Sorting reorders nodes by key text, but each node keeps the ImageIndex set above, so
            ' its icon and selected bitmap still match its key.
            tvImages.Sort()
        Catch ex As Exception
            ' Any failure is shown to the user, and the dialog stays open with whatever nodes were
            ' added before it.
            System.Windows.Forms.MessageBox.Show(Me, ex.Message, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " Handle button actions "

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Call SelectImageAndCloseDialog()
    End Sub

    Private Sub tvImages_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvImages.DoubleClick
        Call SelectImageAndCloseDialog()
    End Sub

    Private Sub SelectImageAndCloseDialog()
        ' With no node selected the method returns without closing, so OK or a double-click on
        ' empty space leaves the dialog open.
        If tvImages.SelectedNode Is Nothing OrElse tvImages.SelectedNode.Index < 0 Then
            Exit Sub
        End If
        _SelectedImageResource = tvImages.SelectedNode.Text
        ' The image is found by ImageIndex rather than node position because Sort moved the nodes;
        ' a key at list index 3 that sorts first still has ImageIndex 3.
        _SelectedImage = tvImages.ImageList.Images.Item(tvImages.SelectedNode.ImageIndex)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
