' Holds one entry of the home configuration as XmlSerializer maps it: name and keyvalue are
' attributes, the rest are child elements. Home treats an entry named "HomeSection" as a section
' header showing its description. Any other entry becomes a link to the navigateto plug-in with
' its parameters.
Imports System.Xml.Serialization
Imports System.ComponentModel

<Serializable()> _
Public Class HomeItemInfo
	Private _LinkKey As String
	''' <summary>
	''' DefaultValue("") makes XmlSerializer omit the value when it is empty on writing; reading a
	''' file without it leaves the field Nothing, not empty.
	''' </summary>
	<XmlAttribute(AttributeName:="keyvalue")> _
	<DefaultValue("")> _
	Public Property LinkKey() As String
		Get
			Return _LinkKey
		End Get
		Set(ByVal value As String)
			_LinkKey = value
		End Set
	End Property

	Private _LinkName As String
	<XmlAttribute(AttributeName:="name")> _
	<DefaultValue("")> _
	Public Property LinkName() As String
		Get
			Return _LinkName
		End Get
		Set(ByVal value As String)
			_LinkName = value
		End Set
	End Property

	Private _LinkDescription As String
	<XmlElement(ElementName:="description")> _
	<DefaultValue("")> _
	Public Property LinkDescription() As String
		Get
			Return _LinkDescription
		End Get
		Set(ByVal value As String)
			_LinkDescription = value
		End Set
	End Property

	Private _LinkImageName As String
	<XmlElement(ElementName:="imagename")> _
	<DefaultValue("")> _
	Public Property LinkImageName() As String
		Get
			Return _LinkImageName
		End Get
		Set(ByVal value As String)
			_LinkImageName = value
		End Set
	End Property

	Private _NavigateToPlugInName As String
	<XmlElement(ElementName:="navigateto")> _
	<DefaultValue("")> _
	Public Property NavigateToPlugInName() As String
		Get
			Return _NavigateToPlugInName
		End Get
		Set(ByVal value As String)
			_NavigateToPlugInName = value
		End Set
	End Property

	''' <summary>
	''' Starts as an empty list so repeated navigatetoparam elements can be appended on reading;
	''' Home uses it before NavigateToParams when it has entries.
	''' </summary>
	Private _NavigateToParamList As ArrayList = New ArrayList()
	<XmlElement(GetType(NavigateToParamInfo), ElementName:="navigatetoparam")> _
	Public Property NavigateToParamList() As ArrayList
		Get
			Return _NavigateToParamList
		End Get
		Set(ByVal value As ArrayList)
			_NavigateToParamList = value
		End Set
	End Property

	''' <summary>
	''' Comma-separated name=value pairs, such as "id=5,mode=edit", which Home splits when the list
	''' above is empty.
	''' </summary>
	Private _NavigateToParams As String
	<XmlElement(ElementName:="navigatetoparams")> _
	<DefaultValue("")> _
	Public Property NavigateToParams() As String
		Get
			Return _NavigateToParams
		End Get
		Set(ByVal value As String)
			_NavigateToParams = value
		End Set
	End Property

	Private _NavigateToParamsExpect As String
	<XmlElement(ElementName:="navigatetoparamsexpect")> _
	<DefaultValue("")> _
	Public Property NavigateToParamsExpect() As String
		Get
			Return _NavigateToParamsExpect
		End Get
		Set(ByVal value As String)
			_NavigateToParamsExpect = value
		End Set
	End Property
End Class
