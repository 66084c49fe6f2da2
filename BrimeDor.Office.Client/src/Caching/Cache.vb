Imports System.Web

Namespace Caching

    ''' <summary>
    ''' Provides in-memory caching. This class cannot be inherited.
    ''' </summary>
    ''' <example>This example shows <c>Cache</c> usage.
    ''' <code>
    ''' Dim cache As Cache = ApplicationRuntime.Cache
    ''' cache("key") = New Object()         ' store an object
    ''' Dim value As Object = cache("key")  ' retrieve a stored object
    ''' cache.Remove("key")                 ' remove a stored object
    ''' </code>
    ''' </example>
    Public NotInheritable Class Cache
        Implements IEnumerable

        ''' <summary>
        ''' Every access goes through the HttpRuntime property below, so an HttpRuntime instance
        ''' exists before HttpRuntime.Cache is touched. Cache is a shared member, so all Cache
        ''' objects read and write the same process-wide store.
        ''' </summary>
        Private Shared _httpRuntime As HttpRuntime
        Private Shared ReadOnly _syncLock As New Object()

        ''' <summary>
        ''' Only this assembly can create instances; ApplicationRuntime.Cache exposes the single one
        ''' it builds.
        ''' </summary>
        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Gets an object from the <c>HttpContext.Current.Cache</c> collection.
        ''' </summary>
        ''' <param name="key">The case insensitive key of the item to get.</param>
        ''' <returns>The object associated with <paramref name="key"/> or <b>null</b> if there is no value for <paramref name="key"/>.</returns>
        Default Public Overloads Property Item(key As String) As Object
            Get
                Return HttpRuntime.Cache.Get(key)
            End Get
            Set
                ' Insert replaces any item already stored under the key, with no expiration or
                ' dependency. Assigning Nothing does not remove the key; use Remove for that.
                If value IsNot Nothing Then
                    HttpRuntime.Cache.Insert(key, value)
                End If
            End Set
        End Property

        Private ReadOnly Property HttpRuntime() As HttpRuntime
            Get
                EnsureHttpRuntime()
                Return _httpRuntime
            End Get
        End Property

        ''' <summary>
        ''' Gets an object from the <c>HttpContext.Current.Cache</c> collection.
        ''' </summary>
        ''' <param name="key">The case insensitive key of the item to get.</param>
        ''' <returns>The object associated with <paramref name="key"/> or <b>null</b> if there is no value for <paramref name="key"/>.</returns>
        Public Function [Get](key As String) As Object
            Return HttpRuntime.Cache.Get(key)
        End Function

        ''' <summary>
        ''' Removes the object from the <c>HttpContext.Current.Cache</c> collection.
        ''' </summary>
        ''' <param name="key">The case insensitive key of the item to remove.</param>
        ''' <returns>The object associated with <paramref name="key"/> or <b>null</b> if such an object does not exist.</returns>
        Public Function Remove(key As String) As Object
            Return HttpRuntime.Cache.Remove(key)
        End Function

        ''' <summary>
        ''' The outer test skips the lock once the instance exists. The inner test stops two threads
        ''' that both saw Nothing from each creating an instance.
        ''' </summary>
        Private Sub EnsureHttpRuntime()
            If _httpRuntime Is Nothing Then
                SyncLock _syncLock
                    If _httpRuntime Is Nothing Then
                        _httpRuntime = New HttpRuntime()
                    End If
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' Returns an enumerator that iterates through a collection.
        ''' </summary>
        ''' <returns>An <see cref="IEnumerator"/> object that can be used to iterate through the collection.</returns>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Enumerates every entry in the process-wide cache as DictionaryEntry pairs, including
            ' entries not added through this class.
            Return HttpRuntime.Cache.GetEnumerator()
        End Function
    End Class

End Namespace
