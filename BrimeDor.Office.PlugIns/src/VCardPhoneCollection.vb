' Holds a vCard's phone entries as a list and selects them by type, location and attribute flags.
' SelectEntries finds the matching list indexes, with preferred entries first. SelectPhones copies
' those matches, ExtractPhones moves them out of the list, and ExtractPhone takes only the first
' one. When SplitValues is True, entries whose number holds more than one value are split into
' single-valued entries, through Flatten or through the phone's own ExtractPhone.
Option Explicit On
Imports Microsoft.VisualBasic
Public Class VCardPhoneCollection
    Inherits List(Of VCardPhone)
    Implements ICloneable

    Public Sub Dump()
        For Each phone As VCardPhone In Me
            phone.Dump()
        Next
    End Sub

    ''' <summary>
    ''' The upper bound is fixed when the loop starts, so entries appended here are not revisited.
    ''' Each original entry has values split off with its own ExtractPhone and appended until its
    ''' number is single-valued.
    ''' </summary>
    Public Sub Flatten()
        For i As Integer = 0 To Me.Count - 1
            Dim phone As VCardPhone = Me(i)
            Do While phone.Number.Type <> RdfValueType.rvtSingle
                Me.Add(phone.ExtractPhone())
            Loop
        Next
    End Sub

    ''' <summary>
    ''' Returns a 1-based VB Collection holding 0-based list indexes. With PreferredFirst, the list
    ''' is scanned twice: preferred entries in the first pass and the rest in the second, so
    ''' preferred matches come first. Otherwise a single pass keeps list order.
    ''' </summary>
    Private Function SelectEntries(ByVal PhoneType As VCardPhoneType, _
                              Optional ByVal PhoneLocation As VCardPhoneLocation = CType(0, VCardPhoneLocation), _
                              Optional ByVal PhoneAttributes As VCardPhoneAttributes = CType(0, VCardPhoneAttributes), _
                              Optional ByVal MatchAllAttributes As Boolean = True, _
                              Optional ByVal PreferredFirst As Boolean = True) As Collection
        Dim addressIndexes As New Collection
        For j As Integer = 1 To CType(IIf(PreferredFirst = True, 2, 1), Integer)
            For i As Integer = 0 To Me.Count - 1
                Dim phone As VCardPhone = Me(i)
                If CBool(IIf(PreferredFirst = True, IIf(j = 1, phone.Preferred, phone.Preferred = False), True)) Then
                    Dim pass As Boolean
                    ' In the all-match case every requested bit must be present, and a zero
                    ' criterion matches any phone because x And 0 = 0. For example, a phone
                    ' flagged only work fails a request for work Or cell. It passes the any-match
                    ' branch below, where a non-zero criterion needs just one shared bit and a
                    ' zero criterion is ignored.
                    If MatchAllAttributes Then
                        pass = _
                            ((phone.PhoneType And PhoneType) = PhoneType) And _
                            ((phone.PhoneLocation And PhoneLocation) = PhoneLocation) And _
                            ((phone.PhoneAttributes And PhoneAttributes) = PhoneAttributes)
                    Else
                        pass = _
                            ((PhoneType = CType(0, VCardPhoneType)) Or _
                                CType(((phone.PhoneType And PhoneType) <> CType(0, VCardPhoneType)), Boolean)) And _
                            ((PhoneLocation = CType(0, VCardPhoneLocation)) Or _
                                CType(((phone.PhoneLocation And PhoneLocation) <> CType(0, VCardPhoneLocation)), Boolean)) And _
                            ((PhoneAttributes = CType(0, VCardPhoneAttributes)) Or _
                                CType(((phone.PhoneAttributes And PhoneAttributes) <> CType(0, VCardPhoneAttributes)), Boolean))
                    End If
                    If pass Then
                        addressIndexes.Add(i)
                    End If
                End If
                phone = Nothing
            Next
        Next
        SelectEntries = addressIndexes
    End Function

    Public Function SelectPhones(ByVal PhoneType As VCardPhoneType, _
                                  Optional ByVal PhoneLocation As VCardPhoneLocation = CType(0, VCardPhoneLocation), _
                                  Optional ByVal PhoneAttributes As VCardPhoneAttributes = CType(0, VCardPhoneAttributes), _
                                  Optional ByVal MatchAllAttributes As Boolean = True, _
                                  Optional ByVal PreferredFirst As Boolean = True, _
                                  Optional ByVal SplitValues As Boolean = True) As VCardPhoneCollection
        Dim selected As New VCardPhoneCollection
        ' Matches are added by reference, so the new collection shares its phone objects with this
        ' list.
        For Each index As Object In SelectEntries(PhoneType, PhoneLocation, PhoneAttributes, MatchAllAttributes, PreferredFirst)
            selected.Add(Me(CType(index, Integer)))
        Next
        If SplitValues = True Then
            selected.Flatten()
        End If
        SelectPhones = selected
    End Function

    Public Function ExtractPhones(ByVal PhoneType As VCardPhoneType, _
                                  Optional ByVal PhoneLocation As VCardPhoneLocation = CType(0, VCardPhoneLocation), _
                                  Optional ByVal PhoneAttributes As VCardPhoneAttributes = CType(0, VCardPhoneAttributes), _
                                  Optional ByVal MatchAllAttributes As Boolean = True, _
                                  Optional ByVal PreferredFirst As Boolean = True, _
                                  Optional ByVal SplitValues As Boolean = True) As VCardPhoneCollection
        Dim selected As New VCardPhoneCollection
        ' Matched slots are set to Nothing first and removed after the loop. Removing them inside
        ' the loop would shift the later indexes that SelectEntries returned.
        For Each index As Object In SelectEntries(PhoneType, PhoneLocation, PhoneAttributes, MatchAllAttributes, PreferredFirst)
            selected.Add(Me(CType(index, Integer)))
            Me(CType(index, Integer)) = Nothing
        Next
        Dim i As Integer = 0
        While i < Me.Count
            If Me(i) Is Nothing Then
                Me.RemoveAt(i)
            Else
                i += 1
            End If
        End While
        If SplitValues = True Then
            selected.Flatten()
        End If
        ExtractPhones = selected
    End Function

    Public Function ExtractPhone(ByVal PhoneType As VCardPhoneType, _
                                  Optional ByVal PhoneLocation As VCardPhoneLocation = CType(0, VCardPhoneLocation), _
                                  Optional ByVal PhoneAttributes As VCardPhoneAttributes = CType(0, VCardPhoneAttributes), _
                                  Optional ByVal MatchAllAttributes As Boolean = True, _
                                  Optional ByVal PreferredFirst As Boolean = True, _
                                  Optional ByVal SplitValues As Boolean = True) As VCardPhone
        Dim selected As Collection = SelectEntries(PhoneType, PhoneLocation, PhoneAttributes, MatchAllAttributes, PreferredFirst)
        If selected.Count > 0 Then
            ' selected(1) is the first match, which is a preferred one when any exists. With
            ' SplitValues, a multi-valued number gives up one value through the phone's own
            ' ExtractPhone and the entry stays in the list. Otherwise the whole entry is removed
            ' and returned.
            Dim phone As VCardPhone = Me(CType(selected(1), Integer))
            If (SplitValues And phone.Number.Type <> RdfValueType.rvtSingle) Then
                phone = phone.ExtractPhone()
            Else
                Me.Remove(Me(CType(selected(1), Integer)))
            End If
            ExtractPhone = phone
        Else
            ' No match returns Nothing, which FillContactFromVCard turns into an empty phone
            ' through CheckNullPhone.
            ExtractPhone = Nothing
        End If
    End Function

    ''' <summary>
    ''' Shallow copy: the clone has a list of its own, but refers to the same VCardPhone objects, so
    ''' changing a phone through it changes it here as well.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim copy As New VCardPhoneCollection()
        copy.AddRange(Me)
        Return copy
    End Function

End Class
