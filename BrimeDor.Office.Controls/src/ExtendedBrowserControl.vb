Public Class ExtendedBrowserControl
    Inherits WebBrowser

    Public Event Close()
    Const WM_PARENTNOTIFY As Integer = 528
    Const WM_DESTROY As Integer = 2

    ''' <summary>
    ''' Mono's WebBrowser has no engine: it loads no page, keeps no address and never reports the
    ''' page as loaded. Under Mono the control keeps the address it was sent to (other than a blank
    ''' page) and reports the page as loaded, so that callers that wait for it go on.
    ''' </summary>
    Private Shared ReadOnly NoEngine As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    Private _address As Uri

    Public Overloads Sub Navigate(ByVal urlString As String)
        If Not urlString.StartsWith("about:") Then _address = New Uri(urlString)
        MyBase.Navigate(urlString)
    End Sub

    Public Overloads Sub Navigate(ByVal urlString As String, ByVal targetFrameName As String, ByVal postData As Byte(), ByVal additionalHeaders As String)
        _address = New Uri(urlString)
        MyBase.Navigate(urlString, targetFrameName, postData, additionalHeaders)
    End Sub

    ''' <summary>The page shown, or under Mono the page the control was sent to.</summary>
    Public Shadows ReadOnly Property Url As Uri
        Get
            Return If(MyBase.Url, _address)
        End Get
    End Property

    Public Shadows ReadOnly Property ReadyState As WebBrowserReadyState
        Get
            Return If(NoEngine AndAlso _address IsNot Nothing, WebBrowserReadyState.Complete, MyBase.ReadyState)
        End Get
    End Property

    Public Shadows ReadOnly Property IsBusy As Boolean
        Get
            Return Not (NoEngine AndAlso _address IsNot Nothing) AndAlso MyBase.IsBusy
        End Get
    End Property

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            ' WM_PARENTNOTIFY with WParam WM_DESTROY means a child window is being destroyed; that
            ' is reported as Close.
            Case WM_PARENTNOTIFY
                If Not Me.DesignMode Then
                    If m.WParam = WM_DESTROY Then
                        RaiseEvent Close()
                    End If

                End If
                DefWndProc(m)
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

End Class
