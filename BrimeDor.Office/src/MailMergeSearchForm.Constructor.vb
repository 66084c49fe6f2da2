Imports System.ComponentModel
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.OfficeExtensions
Imports BrimeDor.Office.PlugInModel

Partial Public Class MailMergeSearchForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Url for Browsing documents
    ''' </summary>
    ''' <remarks>Not initialized before the Setting is ready to call</remarks>
    Dim sBrowseUrl As String = _
        IIf(OfficeCore.Setting.DefaultWebSite.ToString.EndsWith("/"), _
            OfficeCore.Setting.DefaultWebSite.ToString & "docs/SysBrowserSpawn.aspx", _
            OfficeCore.Setting.DefaultWebSite.ToString & "/docs/SysBrowserSpawn.aspx")


#Region "Constructor"
    ' Constructor.
    Public Sub New()

        'Mod PRJ-56126
        ' This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are touched only on an explicit Dispose, never from the finalizer, and
            ' the container is Nothing when the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on both the Dispose and finalizer paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
