Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports System.Xml
Imports System.IO
Imports System.Text.RegularExpressions
Imports BrimeDor.Office.Client

Public Partial Class SynergyWebAddress

#Region " Methods "
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Invalid input keeps the dialog open and selects the text for retyping. Nothing is
        ' written to the settings file.
        If Not ValidURL() Then
            OfficeUIHelper.ShowMessage(OfficeCore.Term.String(40185, "Invalid web address."), OfficeUIHelper.MessageType.Information, False)
            Me.txtSynergyUrl.SelectAll()
            Me.txtSynergyUrl.Focus()
        ElseIf StoreWebaddress() Then
            ' Reached only after the save succeeded. On failure StoreWebaddress has already shown
            ' its own message and the dialog stays open.
            OfficeUIHelper.ShowMessage(OfficeCore.Term.String(40184, "You have changed your web address. For these to take effect, you must restart Office. Click OK, save your work, and then close Microsoft Office programs."), OfficeUIHelper.MessageType.Information, False)
            Me.Dispose()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' OK disposes the dialog within its own ShowDialog; Mono enables the forms that the dialog
    ''' disabled again only when it ends with a result, which OK's path does not set.
    ''' </summary>
    Private Sub SynergyWebAddress_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Me.Modal AndAlso Me.DialogResult = DialogResult.None Then Me.DialogResult = DialogResult.OK
    End Sub

	''' <summary>
	''' Validate the given url
	''' </summary>
	''' <returns>True if valid url otherwise false</returns>
	''' <remarks>HCU-33502706 Incorrect data won't accept in synergy web address</remarks>
	Private Function ValidURL() As Boolean
		If String.IsNullOrEmpty(Me.txtSynergyUrl.Text) Then
			Return False
		End If
		' Needs http or https, a colon, one or more "//" or "\\" runs, then at least one character
		' from the class. Only the start is anchored, so any trailing text passes.
		Dim rgx As New Regex("(^(http|https):((//)|(\\\\))+[\w\d:#@%/;$()~_?\+-=\\\.&]+)")
		If Not rgx.IsMatch(Me.txtSynergyUrl.Text) Then
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Modifies BrimeDor.Office.Settings.xml file with new web address.
	''' The file is located at application data directory.
	''' </summary>
	''' <returns>True if successful otherwise false</returns>
	Private Function StoreWebaddress() As Boolean
		Dim outlookSettings As New XmlDocument
		' Stops Load from fetching external DTDs or entities that the settings file names.
		outlookSettings.XmlResolver = Nothing
		'Load the user settings file at application data directory
		Dim fileName As String = Path.Combine(ApplicationRuntime.ApplicationDataDirectory, "BrimeDor.Office.Settings.xml")
		' A missing file, a missing node (SelectSingleNode returns Nothing, so InnerText throws)
		' or a failed write all end in the Catch. The file is written only by the last step.
		Try
			'Load the user settings file
			outlookSettings.Load(fileName)
			'Update web address
			outlookSettings.DocumentElement.SelectSingleNode("sd[@n='OA_DefaultWebSite']/v").InnerText = Me.txtSynergyUrl.Text
			'Save the file back to disk
			outlookSettings.Save(fileName)
		Catch ex As Exception
			OfficeUIHelper.ShowMessage(OfficeCore.Term.String(40186, "Error occured while trying to save the web address."), OfficeUIHelper.MessageType.Information, False)
			Return False
		End Try
		Return True
	End Function
	''' <summary>
	''' Reads web address from BrimeDor.Office.Settings.xml file 
	''' The file is located at application data directory.
	''' </summary>
	''' <returns>Web address if successful</returns>
	Private Function ReadWebAddress() As String
		Dim outlookSettings As New XmlDocument
		outlookSettings.XmlResolver = Nothing
		Dim webAddress As String = Nothing
		'Load the user settings file at application data directory
		Dim fileName As String = Path.Combine(ApplicationRuntime.ApplicationDataDirectory, "BrimeDor.Office.Settings.xml")
		Try
			'Load the user settings file
			outlookSettings.Load(fileName)
			' The XPath is relative to the document element: its sd child with
			' n='OA_DefaultWebSite', then that element's v child.
			webAddress = outlookSettings.DocumentElement.SelectSingleNode("sd[@n='OA_DefaultWebSite']/v").InnerText
			Return webAddress
		Catch ex As Exception
			' Any read failure leaves the box empty instead of failing the form load.
			Return String.Empty
		End Try
	End Function
#End Region

	''' <summary>
	''' Handles loading of the form.
	''' </summary>
	''' <param name="sender">Represents the current instance of the form i.e SynergyWebAddress Form. </param>
	''' <param name="e">Represents the object that contains the event data.</param>
	Private Sub SynergyWebAddress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		lblWebAddress.Text = OfficeCore.Term.String(24646, "Web address")
		Me.btnOK.Text = OfficeCore.Term.String(9830, "OK")
		Me.btnCancel.Text = OfficeCore.Term.String(1021, "Cancel")
		'Read web address
		Me.txtSynergyUrl.Text = ReadWebAddress()
		Me.txtSynergyUrl.Focus()
	End Sub
End Class
