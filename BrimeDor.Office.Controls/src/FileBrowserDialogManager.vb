' Declares types shared by the browser-style field controls, plus COM and shell interop
' definitions. The enum, structure and delegate carry a layout choice, a code with its description
' and value list, and a checkbox state between controls. The imported interfaces and SHFILEINFO
' hold no logic; they only describe native layouts for marshalling.
Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports BrimeDor.Office.Client.MSOFFICE
Imports BrimeDor.Office.Client.MSOFFICE.Common

Public Enum BrowserFieldLayout
	''' <summary>
	''' Show the textbox and button, with the caption below
	''' </summary>
	TextBoxButtonDescription

	''' <summary>
	''' Show the description with the button
	''' </summary>
	DescriptionButton

	''' <summary>
	''' Show the button with the description
	''' </summary>
	ButtonDescription
End Enum

Public Structure BrowserControlReturnedValue
	Public ID As String
	Public Code As String
	Public Description As String
	Public Values As ArrayList
End Structure

Public Delegate Sub CheckBoxClickedHandler(ByVal state As Boolean)


#Region "Security interfaces"

''' <summary>
''' With InterfaceIsIUnknown the runtime binds methods to vtable slots in declaration order, so the
''' methods in these interfaces must not be reordered or removed.
''' </summary>
<ComImport(), _
ComConversionLoss(), _
Guid("79EAC9D0-BAF9-11CE-8C82-00AA004BA90B"), _
InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IAuthenticate
	Sub Authenticate(<Out(), ComAliasName("UrlMonInterop.wireHWND")> ByRef phwnd As IntPtr, <Out (), MarshalAs (UnmanagedType.LPWStr)> ByRef pszUsername As String, <Out (), MarshalAs (UnmanagedType.LPWStr)> ByRef pszPassword As String)

End Interface

<ComImportAttribute(), _
	Guid("CB728B20-F786-11CE-92AD-00AA00A74CD0"), _
InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IProfferService
	Sub ProfferService(<[In]()> ByRef rguidService As Guid, <[In](), MarshalAs(UnmanagedType.[Interface])> ByVal psp As IServiceProvider, ByRef pdwCookie As UInteger)
	Sub RevokeService(<[In]()> ByVal dwCookie As UInteger)
End Interface

<ComImport(), _
Guid("6D5140C1-7436-11CE-8034-00AA006009FA"), _
InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IServiceProvider
	Sub QueryService(<[In]()> ByRef guidService As Guid, <[In]()> ByRef riid As Guid, <Out()> ByRef ppvObject As IntPtr)
End Interface

#End Region

''' <summary>
''' Fields are marshalled in declaration order, and ByValTStr embeds fixed buffers of 260 and 80
''' characters inline rather than pointers, so the sizes and order must stay as declared.
''' </summary>
Friend Structure SHFILEINFO
	Public hIcon As IntPtr
	Public iIcon As Integer
	Public dwAttributes As UInteger
	<MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
	Public szDisplayName As String
	<MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
	Public szTypeName As String
End Structure
