Public Class ExtendedBrowserControl
    Inherits WebBrowser

    Public Event Close()
    Const WM_PARENTNOTIFY As Integer = 528
    Const WM_DESTROY As Integer = 2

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
