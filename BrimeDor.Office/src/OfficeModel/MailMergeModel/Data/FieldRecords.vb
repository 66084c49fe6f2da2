' Keeps mail merge field records in insertion order in an ArrayList, alongside a HybridDictionary
' that maps each field string to that record's position in the list. Add writes to both. Update,
' GetLookUp and Contains look up through the map, and the export methods walk the list in order.
' No member removes or reorders records, so every stored index stays valid.
Imports BrimeDor.Office.Controls.ListBoxControl
Imports System.Collections.Specialized
Imports System.Text

Namespace OfficeModel.MailMergeModel.Data
    Public Class FieldRecords
        ''' <summary>
        ''' Records in insertion order; a record's position here is the value stored for it in
        ''' _dictionary.
        ''' </summary>
        Private _fieldRecords As ArrayList
        ''' <summary>
        ''' Maps FieldString to list index; a default HybridDictionary compares string keys
        ''' case-sensitively, so "Name" and "name" are separate entries.
        ''' </summary>
        Private _dictionary As HybridDictionary

        Public Sub New()
            _fieldRecords = New ArrayList
            _dictionary = New HybridDictionary
        End Sub

        Public Function GetAllRecords() As FieldRecord()
            ' Copies the list into a new typed array; an empty collection gives a zero-length
            ' array.
            Return CType(_fieldRecords.ToArray(GetType(FieldRecord)), FieldRecord())
        End Function

        ''' <summary>
        ''' Pairs each caption with its field string, in insertion order.
        ''' </summary>
        Public Function GetAllRecordsAsKeyValuePair() As KeyValuePair()
            Dim fRecords As FieldRecord() = GetAllRecords()
            Dim result As ArrayList = New ArrayList
            Dim fieldRecord As FieldRecord
            For Each fieldRecord In fRecords
                result.Add(New KeyValuePair(fieldRecord.FieldCaption, fieldRecord.FieldString))
            Next
            Return CType(result.ToArray(GetType(KeyValuePair)), KeyValuePair())
        End Function

        ''' <summary>
        ''' Joins field strings with ";" and then drops the trailing separator. Records "A" and "B"
        ''' give "A;B". With no records, the length check skips Remove, which would otherwise be
        ''' called with index -1.
        ''' </summary>
        Public Function GetAllRecordsAsString() As String
            Dim fRecords As FieldRecord() = GetAllRecords()
            Dim result As StringBuilder = New StringBuilder
            Dim fieldRecord As FieldRecord
            For Each fieldRecord In fRecords
                result.Append(fieldRecord.FieldString)
                result.Append(";")
            Next
            If result.Length > 0 Then
                result.Remove(result.Length - 1, 1)
            End If
            Return result.ToString
        End Function

        ''' <summary>
        ''' Counts map entries; Add writes list and map together, so this equals the number of
        ''' records.
        ''' </summary>
        Public ReadOnly Property Count() As Long
            Get
                Return _dictionary.Count
            End Get
        End Property

        ''' <summary>
        ''' The index stored is _fieldRecords.Count read before the append, which is the position
        ''' the new record takes: adding "X" to an empty collection maps "X" to 0.
        ''' </summary>
        Public Function Add(ByVal fieldTag As String, ByVal fieldCaption As String, ByVal fieldString As String, ByVal lookUpNo As String) As FieldRecord
            Dim fRecord As FieldRecord = New FieldRecord(fieldTag, fieldCaption, fieldString, lookUpNo)
            ' A duplicate FieldString makes HybridDictionary.Add throw ArgumentException. The
            ' record is appended to the list only after the map entry succeeds.
            _dictionary.Add(fieldString, _fieldRecords.Count)
            _fieldRecords.Add(fRecord)
            Return fRecord
        End Function

        ''' <summary>
        ''' Finds the record by fieldString and changes only its caption and lookup number. For an
        ''' unknown field string it returns Nothing and inserts nothing.
        ''' </summary>
        Public Function Update(ByVal fieldTag As String, ByVal fieldCaption As String, ByVal fieldString As String, ByVal lookUpNo As String) As FieldRecord
            Dim index As Integer, fRecord As FieldRecord
            If _dictionary.Contains(fieldString) Then
                index = _dictionary.Item(fieldString)
                fRecord = CType(_fieldRecords.Item(index), FieldRecord)
                fRecord.FieldCaption = fieldCaption
                fRecord.LookupNo = lookUpNo
                _fieldRecords.Item(index) = fRecord
                Return fRecord
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Returns "" for an unknown field string, so an unknown field and a record stored with an
        ''' empty lookup number look the same to the caller.
        ''' </summary>
        Public Function GetLookUp(ByVal fieldString As String) As String
            Dim index As Integer, fRecord As FieldRecord
            If _dictionary.Contains(fieldString) Then
                index = _dictionary.Item(fieldString)
                fRecord = CType(_fieldRecords.Item(index), FieldRecord)
                Return fRecord.LookupNo
            Else
                Return ""
            End If
        End Function

        Public Function Contains(ByVal fieldString As String) As Boolean
            Return _dictionary.Contains(fieldString)
        End Function

    End Class
End Namespace
