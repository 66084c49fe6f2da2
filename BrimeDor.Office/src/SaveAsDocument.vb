' Declares part of a designer-generated Windows Forms dialog: how it disposes of its component
' container, the field controls it declares, its fixed size constants, and the state fields it
' keeps. Dispose releases the designer's components before passing control to the base Form. The
' remaining fields hold document save parameters, XML documents, message data and flags for panels
' collapsing and expanding.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Xml

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SaveAsDocument
    Inherits Form

    '================================================================================
    ' Controls
    '================================================================================ 

#Region "SaveAsDocument"
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form is disposed even if releasing the components
        ' throws.
        Try
            ' Components are released only on explicit disposal, where disposing is True, and only
            ' when a container exists; during finalization, managed objects are left untouched.
            If disposing AndAlso Not (components Is Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these controls are declared WithEvents, Handles clauses can bind to their events.
    ''' </summary>
    Friend WithEvents browseFieldAccount As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents browseFieldOpportunity As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents pnlDocumentType_Buttom As System.Windows.Forms.Panel
    Friend WithEvents textFieldSubject As BrimeDor.Office.Controls.TextFieldControl
    Friend WithEvents checkFieldAutoMap As BrimeDor.Office.Controls.CheckFieldControl
#End Region

    '================================================================================
    ' Constants
    '================================================================================ 

    Private Const DropdownControlWidth As Integer = 187
    Private Const BrowseFieldControlWidth As Integer = 178
    Private Const MinimalFormWidth As Integer = 560
    Private Const MinimalPanelHeight As Integer = 1
    Private Const MinimalOptionFieldHeight As Integer = 30

    '================================================================================
    ' Member Variables
    '================================================================================

    Private _originalSaveDocumentParams As OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters
    Private _dataCollection As OfficeModel.DocumentModel.Data.DocumentDataCollection
    Private _uiHelper As OfficeUIHelper

    Private _xmlDoc As XmlDocument
    Private _layoutXml As XmlDocument

    Private _mandatoryMessage As String

    ''' <summary>
    ''' The message text, the names of the fields in error and the message type are held as three
    ''' separate fields.
    ''' </summary>
    Private _message As String
    Private _errorFields As List(Of String)
    Private _messageType As OfficeUIHelper.MessageType

    Private _saveDocumentParams As OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters

    Private _freezePictureBox As PictureBox

    ''' <summary>
    ''' Collapsing and expanding are tracked as two independent flags rather than one state value.
    ''' </summary>
    Private _isCollapsingPanels As Boolean
    Private _isExpandingPanels As Boolean

End Class
