' Holds the control fields and private state of the Windows Forms mail merge search form, covering
' the HRM search criteria, the template tab and the bottom area with its buttons and status label.
' Declaring the controls WithEvents lets Handles clauses bind methods to their events, and Friend
' access lets other code in the assembly reach them. No method here reads or writes any of these
' fields.
Imports BrimeDor.Office.Model
Imports BrimeDor.Office.OfficeModel.DocumentModel.WordDocumentHelper
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.OfficeModel
Imports BrimeDor.Connections
Imports BrimeDor.Model
Imports System.Web

''' <summary>
''' The Mail merge search page
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MailMergeSearchForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents bfHRMNationalityName As Controls.BrowserFieldControl
    Friend WithEvents lblHRMBlocked As System.Windows.Forms.Label
    Friend WithEvents lblHRMNameSearch As System.Windows.Forms.Label
    Friend WithEvents cmbHRMNameSearchMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblHRMDateMarried As System.Windows.Forms.Label
    Friend WithEvents cmbHRMMarital As System.Windows.Forms.ComboBox
    Friend WithEvents lblHRMMarital As System.Windows.Forms.Label
    Friend WithEvents lblHRMGender As System.Windows.Forms.Label
    Friend WithEvents cmbHRMGender As System.Windows.Forms.ComboBox
    Friend WithEvents lblHRMLanguageName As System.Windows.Forms.Label
    Friend WithEvents bfHRMLanguageName As Controls.BrowserFieldControl
    Friend WithEvents lblHRMProjectName As System.Windows.Forms.Label
    Friend WithEvents txtHRMName As System.Windows.Forms.TextBox
    Friend WithEvents lblHRMName As System.Windows.Forms.Label
    ''' <summary>
    ''' The married-date criterion is split into a from field and a to field, so each end of the
    ''' range is set through its own control.
    ''' </summary>
    Friend WithEvents dfHRMDateMarriedFrom As Controls.DateFieldControl
    Friend WithEvents dfHRMDateMarriedTo As Controls.DateFieldControl
    Friend WithEvents lblHRMManagerEmpty As System.Windows.Forms.Label
    Friend WithEvents chkHRMManagerEmpty As System.Windows.Forms.CheckBox
    Friend WithEvents bfHRMProjectName As Controls.BrowserFieldControl
    Friend WithEvents lblHRMEmpOperator As System.Windows.Forms.Label
    Friend WithEvents cmbHRMEmpOperator As System.Windows.Forms.ComboBox
    Friend WithEvents tpTemplate As System.Windows.Forms.TabPage
    Friend WithEvents pnlTemplate As System.Windows.Forms.Panel
    Friend WithEvents gbTemplate As System.Windows.Forms.GroupBox
    Friend WithEvents bfTemplate As Controls.BrowserFieldControl
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents btnColumns As System.Windows.Forms.Button
    Friend WithEvents SsStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents SslStatus As System.Windows.Forms.ToolStripStatusLabel

#Region " Constants "
    ''' <summary>
    ''' Two mode captions are kept as constants so that every use compares against the same text,
    ''' and changing one changes them all.
    ''' </summary>
    Private Const SearchStrt As String = "Starts with"
    Private Const SearchCont As String = "Contains"
    Private Const sRegGroup As String = "OfficeAddIn" 'Registry group keys name
#End Region
#Region " Private types "
    ''' <summary>
    ''' Boolean fields start as False in Visual Basic, so the form counts as neither downloading nor
    ''' cancelled until code sets these.
    ''' </summary>
    Private bDownloading As Boolean
    Private bCancelled As Boolean
    ''' <summary>
    ''' All four flags in this one declaration start as False until they are assigned.
    ''' </summary>
    Private ShowCRM, ShowHRM, ShowCRMTemplate, ShowHRMTemplate As Boolean
    ''' <summary>
    ''' These four strings start as Nothing, so calling a method on one before it is assigned throws
    ''' a NullReferenceException.
    ''' </summary>
    Private sCRMURLParam, sHRMURLParam, sXMLURLParam, sXMLURL As String
#End Region
#Region " Private Variables "
    ''' <summary>
    ''' Each dictionary starts as Nothing and must be created with New before use; its Object values
    ''' let a text key map to a value of any type.
    ''' </summary>
    Private m_dicEmpOperator As Dictionary(Of String, Object)
    Private m_dicNameSearchMode As Dictionary(Of String, Object)
    Private m_dicIsBlocked As Dictionary(Of String, Object)
    Private m_dicGender As Dictionary(Of String, Object)
    Private m_dicRole As Dictionary(Of String, Object)
    Private m_dicAvailability As Dictionary(Of String, Object)
    Private m_dicMarital As Dictionary(Of String, Object)
    Private m_dicLocation As Dictionary(Of String, Object)
    Private m_dicJG, m_dicJA, m_dicDG As Dictionary(Of String, Object)
    Private _searchType As MailMergeGroups
    Private _useTemplate As Boolean
    ''' <summary>
    ''' The page size is stored as text, so any arithmetic on it needs a conversion first.
    ''' </summary>
    Private _pageSize As String
    Private _addressType As String
    Private _domainName As String
    Private _language As String
    Private _mailMergeFields As String
    ''' <summary>
    ''' The request and URL strings start as Nothing until they are assigned.
    ''' </summary>
    Private _xmlRequest As String
    Private _completeUrl As String
    Private _basicUrl As String
#End Region

End Class 'MailMergeSearchForm
