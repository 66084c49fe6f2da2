''' <summary>
''' A date picker whose Value may be Nothing: it then shows NullValue instead of a date. Picking
''' a date gives it a value again; Delete or Backspace clears it.
''' </summary>
Public Class NullableDatePicker
    Inherits DateTimePicker

    Private _isNull As Boolean
    Private _nullValue As String = " "
    Private _format As DateTimePickerFormat = DateTimePickerFormat.Long
    Private _customFormat As String

    Public Shadows Property Format() As DateTimePickerFormat
        Get
            Return _format
        End Get
        Set(ByVal value As DateTimePickerFormat)
            _format = value
            ShowValue()
        End Set
    End Property

    Public Shadows Property CustomFormat() As String
        Get
            Return _customFormat
        End Get
        Set(ByVal value As String)
            _customFormat = value
            ShowValue()
        End Set
    End Property

    ''' <summary>The text shown while there is no date.</summary>
    Public Property NullValue() As String
        Get
            Return _nullValue
        End Get
        Set(ByVal value As String)
            _nullValue = value
            ShowValue()
        End Set
    End Property

    ''' <summary>The chosen date, or Nothing when none is chosen.</summary>
    Public Shadows Property Value() As Object
        Get
            If _isNull Then Return Nothing
            Return MyBase.Value
        End Get
        Set(ByVal value As Object)
            Dim wasNull As Boolean = _isNull
            If value Is Nothing OrElse IsDBNull(value) Then
                _isNull = True
                ShowValue()
                If Not wasNull Then OnValueChanged(EventArgs.Empty)
            Else
                Dim chosen As Date = CDate(value)
                _isNull = False
                ShowValue()
                If MyBase.Value = chosen Then
                    If wasNull Then OnValueChanged(EventArgs.Empty)
                Else
                    MyBase.Value = chosen
                End If
            End If
        End Set
    End Property

    ''' <summary>Shows the date in the chosen format, or NullValue as a literal when there is none.</summary>
    Private Sub ShowValue()
        If _isNull Then
            MyBase.Format = DateTimePickerFormat.Custom
            MyBase.CustomFormat = "'" & If(String.IsNullOrEmpty(_nullValue), " ", _nullValue.Replace("'", "''")) & "'"
        Else
            MyBase.CustomFormat = _customFormat
            MyBase.Format = _format
        End If
    End Sub

    Protected Overrides Sub OnCloseUp(ByVal eventargs As EventArgs)
        MyBase.OnCloseUp(eventargs)
        If _isNull Then Value = MyBase.Value
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
            Value = Nothing
            e.Handled = True
        End If
    End Sub

End Class
