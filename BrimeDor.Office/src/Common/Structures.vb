Namespace Common

    Public Module Structures

        ''' <summary>
        ''' Being a structure, a default instance (New DocumentFunctionOutcome() or an unassigned
        ''' variable) reads as ReturnValue False with Reason Nothing, so a failure may carry no
        ''' reason at all.
        ''' </summary>
        Public Structure DocumentFunctionOutcome

            ''' <summary>
            ''' The outcome of the function called.
            ''' <example>ReturnValue = True</example>
            ''' <example>ReturnValue = False and Reason = "File not found!"</example>
            ''' </summary>
            ''' <value>True indicates success; False indicates failure</value>
            Public ReadOnly Property ReturnValue() As Boolean
                Get
                    Return _returnValue
                End Get
            End Property
            Private _returnValue As Boolean

            ''' <summary>
            ''' If, and only if, the function was not successful, this variable holds the reason.
            ''' </summary>
            ''' <value>Reason for failure</value>
            Public ReadOnly Property Reason() As String
                Get
                    Return _reason
                End Get
            End Property
            Private _reason As String

            ''' <summary>
            ''' Checks whether a Structure has been properly constructed.
            ''' </summary>
            Private _constructed As Boolean

            ''' <summary>
            ''' Constructor; technique based on http://msdn.microsoft.com/en-us/library/ms229048.aspx.
            ''' </summary>
            Public Sub New(ByVal returnValue As Boolean)
                ' A success built this way gets Reason String.Empty, not Nothing.
                Me.New(returnValue, String.Empty)
            End Sub

            ''' <summary>
            ''' Constructor; technique based on http://msdn.microsoft.com/en-us/library/ms229048.aspx.
            ''' </summary>
            Public Sub New(ByVal returnValue As Boolean, ByVal reason As String)
                If Not Me._constructed Then
                    _returnValue = returnValue
                    ' Stored as given; nothing ties it to returnValue, so a True outcome can still
                    ' hold a reason.
                    _reason = reason
                    _constructed = True
                Else
                    Throw New InvalidOperationException("Already called constructor")
                End If
            End Sub

        End Structure

        ''' <summary>
        ''' A struct that contains the Account and Contact ID's associated with an activity.
        ''' </summary>
        Public Structure AccountInformation
            ''' <summary>
            ''' Both arrays are Nothing until set, and copying the structure shares the same arrays.
            ''' </summary>
            Friend AccountIDs As String()
            Friend ContactIDs As String()
        End Structure

    End Module

End Namespace
