''' <summary>
''' Shows the account mapping entries from the save parameters in a grid with only two columns
''' visible. The working constructor stores the UI helper and save parameters, and the Load handler
''' reads the account mapping list from those parameters later, so they must already hold their data
''' when the form loads. The OK handler only closes the form.
''' </summary>
Public Class AccountMappingListingForm


    Private _uiHelper As OfficeUIHelper

    Private _saveDocumentParameters As OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters

    Private Const DropdownControlWidth As Integer = 200
    Private Const BrowseFieldControlWidth As Integer = 178

    ''' <summary>
    ''' Throws unless DesignMode is true, so run-time code must use the two-argument constructor.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            Throw New NotSupportedException("Please use New(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParams As DocumentHelper.SaveDocumentParameters) constructor.")
        End If
    End Sub

    ''' <summary>
    ''' Only stores both references; nothing is read from them until the Load event.
    ''' </summary>
    Public Sub New(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParams As OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _uiHelper = uiHelper
        _saveDocumentParameters = saveDocumentParams

    End Sub

    Private Sub AccountMappingListing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With AccountMappingCurveGridView.DataGridView
            ' Binding makes one column per property of the list items, so every column is hidden
            ' first and only FullName and AccountName are shown again, in that order.
            .DataSource = _saveDocumentParameters.Data.AccountMappingDataList

            Dim counter As Integer

            For counter = 0 To .Columns.Count - 1
                .Columns(counter).Visible = False
            Next
        End With

        Dim fullNameColumn As System.Windows.Forms.DataGridViewColumn
        ' If the item type has no such property, Columns returns Nothing and the With block
        ' throws.
        fullNameColumn = AccountMappingCurveGridView.DataGridView.Columns("FullName")
        With fullNameColumn
            .Visible = True
            .DisplayIndex = 0
            ' The header text comes from OfficeCore.Term.String, which is given a numeric key and
            ' English text.
            .HeaderText = OfficeCore.Term.String(23700, "Full name")
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        Dim accountNameColumn As System.Windows.Forms.DataGridViewColumn
        accountNameColumn = AccountMappingCurveGridView.DataGridView.Columns("AccountName")
        With accountNameColumn
            .Visible = True
            .DisplayIndex = 1
            .HeaderText = OfficeCore.Term.String(34946, "Account Name")
            .SortMode = DataGridViewColumnSortMode.Automatic
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub AccountMappingDataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' A negative row index means the header row was clicked.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
    End Sub

    Private Sub AccountMappingDataGridView_DefaultValuesNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)

    End Sub

End Class
