' Holds one default image lookup row and implements ILKRowBaseModel, so the row's key and archive
' flag can be read through that interface.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDefaultImageModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	<DataMember>
	Public Property DefaultImage As GUID
	<DataMember>
	Public Property DefaultImageName As String
	<DataMember>
	Public Property DefaultImageType As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Read-only, and returns DefaultImage, so the two always match; set DefaultImage to change it.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
	    Get
		    Return Me.DefaultImage
	    End Get
    End Property
#End Region

End Class
