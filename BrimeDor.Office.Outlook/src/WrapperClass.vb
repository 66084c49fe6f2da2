' Serves as the base for the window wrappers. Each instance gets a fresh Guid at construction, and
' derived classes call OnClosed, OnActivated and OnFolderSwitched to raise events carrying that
' Id, so a listener can tell which wrapper fired.
Option Explicit On
Option Strict On

Imports BrimeDor.Office
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core

Public Delegate Sub WrapperClosedDelegate(ByVal id As Guid)
Public Delegate Sub WrapperActivatedDelegate(ByVal id As Guid)
Public Delegate Sub WrapperFolderSwitchedDelegate(ByVal id As Guid)

Friend MustInherit Class WrapperClass
	Public Event Closed As WrapperClosedDelegate
	Public Event Activated As WrapperActivatedDelegate
	Public Event FolderSwitched As WrapperFolderSwitchedDelegate

	Private _id As Guid

	Public Property Id As Guid
		Get
			Return _id
		End Get
		Private Set(ByVal value As Guid)
			_id = value
		End Set
	End Property

	Protected Sub OnClosed()
		RaiseEvent Closed(Id)
	End Sub

	Protected Sub OnActivated()
		RaiseEvent Activated(Id)
	End Sub

	Protected Sub OnFolderSwitched()
		RaiseEvent FolderSwitched(Id)
	End Sub

	Public Sub New()
		Id = Guid.NewGuid()
	End Sub

End Class
