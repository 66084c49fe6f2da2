Imports System.Collections.Generic

Namespace Interfaces
''' <summary>
''' A dictionary is used to store key properties and the table fields associated to them, for execution of update statements.
''' </summary>
Public Interface IDataBoundControl
    ''' <summary>
    ''' Gets or sets the dictionary which stores the key properties and the table fields associated to them.
    ''' </summary>
    Property DataPropertyAndFieldList() As Dictionary(Of String, String)
End Interface
End Namespace
