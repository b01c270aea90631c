' Holds a software version as three Short parts: release, test and beta. Each setter passes its
' property name, backing field and new value to the base class's SetDataValue, while each getter
' reads the field directly.
Imports System.Runtime.Serialization
<DataContract>
Public Class dtoSoftwareConfiguration
	Inherits DataObjectRowBase

	<DataMember()>
	Public Property ReleaseVersion() As Short
		Get
			Return Me.m_ReleaseVersion
		End Get
		Set(ByVal value As Short)
			Me.SetDataValue("ReleaseVersion", Me.m_ReleaseVersion, value)
		End Set
	End Property
	''' <summary>
	''' Short limits each part to -32768..32767, and a part that is never set stays 0.
	''' </summary>
	Private m_ReleaseVersion As Short

	<DataMember()>
	Public Property TestVersion() As Short
		Get
			Return Me.m_TestVersion
		End Get
		Set(ByVal value As Short)
			Me.SetDataValue("TestVersion", Me.m_TestVersion, value)
		End Set
	End Property
	Private m_TestVersion As Short

	<DataMember()>
	Public Property BetaVersion() As Short
		Get
			Return Me.m_BetaVersion
		End Get
		Set(ByVal value As Short)
			Me.SetDataValue("BetaVersion", Me.m_BetaVersion, value)
		End Set
	End Property
	Private m_BetaVersion As Short
End Class
