' A plain record of four mail merge strings: tag, caption, field string and lookup number.
' FieldRecords uses the field string as its lookup key, so the value passed at creation identifies
' the record in that collection.
Namespace OfficeModel.MailMergeModel.Data
    Public Class FieldRecord
        Private _fieldTag As String
        Public Property FieldTag As String
            Get
                Return _fieldTag
            End Get
            Set(ByVal Value As String)
                _fieldTag = Value
            End Set
        End Property

        Private _fieldCaption As String
        Public Property FieldCaption As String
            Get
                Return _fieldCaption
            End Get
            Set(ByVal Value As String)
                _fieldCaption = Value
            End Set
        End Property

        Private _fieldString As String
        ''' <summary>
        ''' FieldRecords indexes records by the FieldString given to its Add. Changing this property
        ''' afterwards leaves the record reachable there only under the old value.
        ''' </summary>
        Public Property FieldString As String
            Get
                Return _fieldString
            End Get
            Set(ByVal Value As String)
                _fieldString = Value
            End Set
        End Property

        Private _lookupNo As String
        Public Property LookupNo As String 'To support mail merge lookup field
            Get
                Return _lookupNo
            End Get
            Set(ByVal Value As String)
                _lookupNo = Value
            End Set
        End Property

        ''' <summary>
        ''' Stores the four values exactly as given, without checks; Nothing or empty strings are
        ''' accepted.
        ''' </summary>
        Public Sub New(ByVal fieldTag As String, ByVal fieldCaption As String, ByVal fieldString As String, ByVal lookupNo As String)
            _fieldTag = fieldTag
            _fieldCaption = fieldCaption
            _fieldString = fieldString
            _lookupNo = lookupNo
        End Sub
    End Class
End Namespace
