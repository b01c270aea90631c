' Exposes the booker contact's archive flag to the view model as a read-only Boolean, giving False
' in design mode and whenever no booker contact is loaded.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.[Shared].ViewModels

Partial Public Class ExamSessionApplicantViewModel

#Region "Booker Contact"

#Region "Booker Mobile1"
#End Region

#Region "Booker Mobile2"


#End Region

#Region "Booker AddressLine1"


#End Region

#Region "Booker AddressLine2"


#End Region

#Region "Booker Town"


#End Region

#Region "Booker County"


#End Region

#Region "Booker PostCode"


#End Region

#Region "Booker CountryCode"


#End Region

#Region "Booker CreatedDate"



#End Region

#Region "Booker ActiveToDate"



#End Region

#Region "Booker ContactCategory"


#End Region

#Region "Booker Notes"


#End Region

#Region "Booker ZendevioContactID"


#End Region

#Region "Booker BusinessType"


#End Region

#Region "Booker Longitude"



#End Region

#Region "Booker Latitude"



#End Region

#Region "Booker BlockAllCommunication"


#End Region

#Region "Booker Tags"


#End Region

#Region "Booker Archive"
	''' <summary>
	''' The attribute names tblContact and its Archive field; with no setter, the value can only be
	''' read through this property.
	''' </summary>
	<VSEditor("tblContact", "Archive")>
	Public ReadOnly Property Booker_Archive() As Boolean
		Get
			' In design mode Booker_ContactLK is never read, so the designer always shows False.
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' As with BlockAllCommunication, a missing contact reads as not archived.
				Return If(Me.Booker_ContactLK?.Archive, False)
			End If
		End Get
	End Property
#End Region

#End Region

End Class
