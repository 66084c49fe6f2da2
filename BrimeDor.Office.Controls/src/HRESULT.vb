'microsoft-performance-rules:CA1724
Public Class HRESULT
  Public Const S_OK As Int32 = 0&
  ''' <summary>
  ''' Success codes fit in Int32.
  ''' </summary>
  Public Const S_FALSE As Int32 = 1&

  ''' <summary>
  ''' Error codes are Long with the L suffix, so their high-bit values stay positive instead of
  ''' becoming negative Int32 values.
  ''' </summary>
  Public Const E_NOTIMPL As Long = &H80004001L
  Public Const E_INVALIDARG As Long = &H80070057L
  Public Const E_NOINTERFACE As Long = &H80004002L
  Public Const E_FAIL As Long = &H80004005L
  Public Const E_UNEXPECTED As Long = &H8000FFFFL

End Class
