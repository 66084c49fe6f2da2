' Builds the Home plug-in's panel: a caption strip, and below it a panel of section headers and
' link labels read from the per-application home configuration. OnStart and the Layout handler
' both call UpdatePlugInLayout. It stacks the caption and home panels by advancing the shared
' _CurrentTop, and UpdateHome places the items inside the home panel by advancing _CurrentHomeTop.
' A full build (bRedraw False) recreates the items; a redraw only resizes existing ones and needs
' Started. Clicking a link turns its stored parameters into a SortedList and passes it to
' NavigateTo with the target plug-in name.
Imports BrimeDor.Office.PlugInModel

<PlugInAttribute("Home", "", OfficeApplication.All, OneInstanceOnly:=True, HomeCandidate:=True)> _
Partial Public Class Home
	Inherits PlugInBase

	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()

		' Name is read from the class's own PlugInAttribute, so it follows the "Home" registration
		' above; Caption is set separately.
		Dim plugInAttr As PlugInAttribute = CType(Attribute.GetCustomAttribute(GetType(Home), GetType(PlugInAttribute)), PlugInAttribute)
		Me.Name = plugInAttr.Name
		Me.Caption = "Home"
	End Sub

	''' <summary>
	''' Onstart wordt aangeroepen nadat de Plug-in gestart is.
	''' In deze methode kan de plug-in zijn nadere invulling gegeven worden.
	''' </summary>
	Protected Overrides Sub OnStart()
		Try
			' Leaves a 10-pixel margin inside the container; a container of 10 pixels or less
			' keeps the current size.
			If ContainerWidth > 10 Then
				Me.Width = ContainerWidth - 10
			End If
			If ContainerHeight > 10 Then
				Me.Height = ContainerHeight - 10
			End If

			' While this flag is False, Home_Layout does nothing, so the first build is not
			' interrupted by redraws as controls are added and sizes change.
			_LoadingControlsCompleted = False

			Me.SuspendLayout()
			' False means a full build: items are created from the configuration and both running
			' tops start from their initial zero.
			UpdatePlugInLayout(False)
			Me.ResumeLayout()

			_LoadingControlsCompleted = True
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Deze methode wordt aangeroepen als de Plug-in gesloten wordt (met name als een samengestelde Plug-in gesloten wordt).
	''' </summary>
	Protected Overrides Sub OnClose()
		Try

		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Reloads the links from configuration into the existing home panel without moving the caption
	''' or home panels.
	''' </summary>
	Protected Overrides Sub OnRebuild()
		Try
			UpdateHome(False)
		Catch ex As Exception

		End Try
	End Sub

	Protected Overrides Sub OnBeforeNavigateTo()
		Try
			AllowNavigation = True
		Catch ex As Exception

		End Try
	End Sub

#Region "Format PlugIn"

	Private Const ControlsLeft As Integer = 3
	Private _LoadingControlsCompleted As Boolean
	Private Sub UpdatePlugInLayout(ByVal bRedraw As Boolean)
		Try
			' A redraw restarts both running tops at zero so the panels are placed again from the
			' top; before the plug-in has started there is nothing to redraw.
			If bRedraw Then
				If Me.Started Then
					_CurrentTop = 0
					_CurrentHomeTop = 0
				Else
					Exit Sub
				End If
			End If

			ShowCaptionPanel(bRedraw)
			ShowHomePanel(bRedraw)
		Catch ex As Exception

		End Try
	End Sub


#Region "LayOut"

	''' <summary>
	''' Acts only once OnStart has finished its build, then refits the container and redraws.
	''' </summary>
	Private Sub Home_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
		If Me.Started AndAlso _LoadingControlsCompleted Then
			If ContainerWidth > 10 Then
				Me.Width = ContainerWidth - 10
			End If
			If ContainerHeight > 10 Then
				Me.Height = ContainerHeight - 10
			End If

			UpdatePlugInLayout(True)
		End If
	End Sub

#End Region

	''' <summary>
	''' Format Home Panel
	''' </summary>
	''' <param name="bRedraw">Indicates whether form should be redrawn</param>
	Private Sub ShowCaptionPanel(ByVal bRedraw As Boolean)
		Try
			With pnlCaption
				' Left is set only on the full build; a redraw keeps it and refreshes only top and
				' width.
				If Not bRedraw Then
					.Left = ControlsLeft
				End If
				.Top = _CurrentTop
				.Width = Me.Width - ControlsLeft
			End With
			Me.picCaption.Width = pnlCaption.Width

			If Not bRedraw Then
				lblCaption.Text = "Home"
			End If
			' Voeg een regel toe
			AdjustCurrentTop(_CurrentTop, Me.Height, pnlCaption.Height + ControlsLeft)
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Advances the running top by adjustValue and, when the top reaches the height passed in, sets
	''' that height to the top plus 20. Callers pass Me.Height, which VB copies back after the call,
	''' so the plug-in itself grows: height 100, top 90, step 30 gives top 120 and height 140. With
	''' bIncrease False the top only moves back.
	''' </summary>
	Private Sub AdjustCurrentTop(ByRef currentTop As Integer, ByRef ctHeight As Integer, ByVal adjustValue As Integer, Optional bIncrease As Boolean = True)
		If bIncrease Then
			currentTop = currentTop + adjustValue
			If ctHeight <= currentTop Then ctHeight = currentTop + 20
		Else
			currentTop = currentTop - adjustValue
		End If
	End Sub
	''' <summary>
	''' Same rule for the running top inside pnlHome; it is also given Me.Height, so many links
	''' enlarge the plug-in rather than the panel.
	''' </summary>
	Private Sub AdjustCurrentHomeTop(ByRef currentHomeTop As Integer, ByRef ctHeight As Integer, ByVal adjustValue As Integer, Optional bIncrease As Boolean = True)
		If bIncrease Then
			currentHomeTop = currentHomeTop + adjustValue
			If ctHeight <= currentHomeTop Then ctHeight = currentHomeTop + 20
		Else
			currentHomeTop = currentHomeTop - adjustValue
		End If
	End Sub

	Private Sub LinkLabelTestPlugIn_Click(ByVal sender As Object, ByVal e As EventArgs)

	End Sub

#End Region

#Region "Controls"

	Private _CurrentTop As Integer
	Private _CurrentHomeTop As Integer

#End Region

#Region "Home"
	Private Sub linkLblSearch_Click(sender As Object, e As System.EventArgs)
		NavigateTo("BrimeDor.Office.PlugIns.Search", Nothing)
	End Sub

	Private Sub ShowHomePanel(ByVal bRedraw As Boolean)
		Try
			With pnlHome
				If Not bRedraw Then
					.Left = ControlsLeft
				End If
				.Top = _CurrentTop
				.Width = Me.Width - ControlsLeft
			End With
			' Runs before the advance below, so pnlHome.Height already reflects the rebuilt items.
			UpdateHome(bRedraw)

			' Voeg een regel toe
			AdjustCurrentTop(_CurrentTop, Me.Height, pnlHome.Height + 5)
		Catch ex As Exception

		End Try
	End Sub

	Friend Sub UpdateHome(ByVal bRedraw As Boolean)
		Try
			If bRedraw = False Then
				' Disposing a child also removes it from the collection, so the loop runs from the
				' end to keep indexes valid; Clear then empties anything left.
				For i As Integer = pnlHome.Controls.Count - 1 To 0 Step -1
					pnlHome.Controls(i).Dispose()
				Next
				pnlHome.Controls.Clear()

				' Haal de Home-configuratie op
				_CurrentHomeTop = 0
				' A missing or unreadable configuration yields Nothing, leaving an empty panel 5
				' pixels high.
				Dim homeConfig As HomeInfo = HomeInfo.LoadHomeConfiguration(Me.OfficeWrapper)

				If homeConfig IsNot Nothing Then
					' Voeg de links toe
					For Each hmItem As HomeItemInfo In homeConfig.HomeItems
						' Eerst kijken of we wellicht een nieuwe sectie moeten aanmaken
						If hmItem.LinkName = "HomeSection" Then
							CreateNewHomeSection(hmItem)
						Else
							' linklabel toevoegen
							' Haal eerst het plaatje op
							Dim imageHomeLink As Image = Nothing
							' Len treats Nothing as empty, so an item without an image name gets a
							' link with no image.
							If Len(hmItem.LinkImageName) > 0 Then
								imageHomeLink = OfficeCore.GetSharedResourceBitmap(hmItem.LinkImageName)
							End If
							Dim linkItem As New LinkLabelAction(hmItem.LinkDescription, imageHomeLink, "linkLbl" + hmItem.LinkDescription, hmItem.NavigateToPlugInName, hmItem.NavigateToParamList, hmItem.NavigateToParams)
							AddHandler linkItem.Click, AddressOf LinkLabelAction_Click
							linkItem.Left = 0
							linkItem.Top = _CurrentHomeTop
							linkItem.Height = 16
							linkItem.ImageAlign = ContentAlignment.MiddleLeft
							linkItem.TextAlign = ContentAlignment.MiddleRight

							' Bepaal de breedte
							Dim linkGraphics As Graphics
							linkGraphics = linkItem.CreateGraphics()
							Dim labelSize As SizeF = linkGraphics.MeasureString(hmItem.LinkDescription, linkItem.Font)
							linkGraphics.Dispose()
							' Measured text width plus 20 pixels, rounded by CInt: a text 73.4
							' pixels wide gives 93.
							linkItem.Width = CInt(labelSize.Width + 20)

							pnlHome.Controls.Add(linkItem)

							' Each link takes 16 pixels plus a 3-pixel gap: a section followed by
							' two links places them at 0, 25 and 44 and ends at 63, so the panel
							' becomes 68 high.
							AdjustCurrentHomeTop(_CurrentHomeTop, Me.Height, linkItem.Height + 3)
						End If
					Next
				End If
				pnlHome.Height = _CurrentHomeTop + 5
			Else
				' Only Panel children, such as the section headers, follow the new width; other
				' controls keep their size.
				For Each ctrl As Control In pnlHome.Controls
					If TypeOf (ctrl) Is Panel Then
						ctrl.Width = pnlHome.Width
					End If
				Next
			End If
		Catch ex As Exception

		End Try
	End Sub

	Private Sub CreateNewHomeSection(ByVal hmItem As HomeItemInfo)
		Try
			' A 5-pixel gap separates a section from the item before it, except at the very top.
			If _CurrentHomeTop > 0 Then
				_CurrentHomeTop = _CurrentHomeTop + 5
			End If
			Dim pnlCaptionSection As New Panel
			pnlCaptionSection.Name = "secPnlCaption" + hmItem.LinkDescription
			pnlCaptionSection.BorderStyle = BorderStyle.None
			pnlCaptionSection.BackColor = SystemColors.GradientActiveCaption
			pnlCaptionSection.Left = 0
			pnlCaptionSection.Top = _CurrentHomeTop
			pnlCaptionSection.Height = 20
			pnlCaptionSection.Width = pnlHome.Width
			pnlHome.Controls.Add(pnlCaptionSection)

			Dim lblCaptionSection As New Label
			lblCaptionSection.Name = "secLblCaption" + hmItem.LinkDescription
			lblCaptionSection.Text = hmItem.LinkDescription
			lblCaptionSection.Font = New Font(lblCaptionSection.Font, FontStyle.Bold)
			lblCaptionSection.BorderStyle = BorderStyle.None
			lblCaptionSection.TextAlign = ContentAlignment.MiddleLeft
			lblCaptionSection.BackColor = SystemColors.GradientActiveCaption
			lblCaptionSection.Left = 0
			lblCaptionSection.Top = 0
			lblCaptionSection.Height = 19
			lblCaptionSection.Width = pnlCaptionSection.Width
			pnlCaptionSection.Controls.Add(lblCaptionSection)

			' The header takes 20 pixels plus 5, so the next item starts 25 below it.
			AdjustCurrentHomeTop(_CurrentHomeTop, Me.Height, pnlCaptionSection.Height + 5)
		Catch ex As Exception

		End Try
	End Sub

	Private Sub LinkLabelAction_Click(sender As Object, e As System.EventArgs)
		Try
			Dim linkLblAction As LinkLabelAction = DirectCast(sender, LinkLabelAction)
			' Linklblaction moet doorlopen worden: Als via paramList worden meegegeven, anders via paramString
			Dim paramSortedList As SortedList = Nothing

			' Entries in the parameter list take precedence; the comma string is read only when
			' the list is empty or missing.
			If Not IsNothing(linkLblAction.NavigateToParamList) AndAlso linkLblAction.NavigateToParamList.Count > 0 Then
				paramSortedList = New SortedList
				For Each prmInfo As NavigateToParamInfo In linkLblAction.NavigateToParamList
					paramSortedList.Add(prmInfo.Name, prmInfo.paramValue)
				Next
			ElseIf Len(linkLblAction.NavigateToParams) > 0 Then
				paramSortedList = New SortedList
				Dim prms() As String = Nothing

				prms = linkLblAction.NavigateToParams.Split(","c)

				For Each prm As String In prms
					' Splitting at the last "=" lets a name contain "=": "a=b=c" yields name "a=b"
					' and value "c", and an entry without "=" is skipped. A repeated name makes
					' SortedList.Add throw, so NavigateTo is not reached.
					Dim precIndex As Integer = prm.LastIndexOf("=")
					If precIndex >= 0 Then
						paramSortedList.Add(prm.Substring(0, precIndex), prm.Substring(precIndex + 1, Len(prm) - precIndex - 1))
					End If
				Next
			End If

			' Parameters are Nothing when neither source has any.
			NavigateTo(linkLblAction.NavigateTo, paramSortedList)
		Catch ex As Exception

		End Try
	End Sub
#End Region


End Class
