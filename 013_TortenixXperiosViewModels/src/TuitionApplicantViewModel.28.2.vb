' Resolves the applicant's stored InterestSource ID to its lookup view model, and exposes that
' lookup's display name and archive flag as read-only values. The lookup property is the core: the
' other two read through it. It caches the match in a field and searches again only when the
' stored ID no longer matches. Its setter does the reverse, copying a chosen lookup's ID back and
' flagging the change for saving.
Option Explicit On
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.ViewModels.XperiosCoreEnums

Partial Public Class TuitionApplicantViewModel


#Region "ServiceType"

#Region "Hire - ServiceType"

#Region "Hire - ServiceType - DebtorContactName"


#End Region

#Region "Hire - ServiceType - BlockAllCommunication"




#End Region

#Region "Hire - ServiceType - DebtorName"

#End Region

#Region "Hire - ServiceType - ResourceGroupDsc"




#End Region

#Region "Hire - ServiceType - ServiceTypeDsc"




#End Region

#Region "Hire - ServiceType - ServiceTypeCategory"




#End Region

#Region "Hire - ServiceType - ProgressedTo"




#End Region

#Region "Hire - ServiceType - ProgressedFrom"




#End Region

#Region "Hire - ServiceType - ProgressedNotification"





#End Region

#Region "Hire - ServiceType - TuitionStatus"





#Region "Drop Down Visibility"

#Region "Hire - ServiceType - TuitionStatus - Active"


#End Region

#Region "Hire - ServiceType - TuitionStatus - Cancelled"


#End Region

#Region "Hire - ServiceType - TuitionStatus - Offer Declined (D)"


#End Region

#Region "Hire - ServiceType - TuitionStatus - Evaluating"


#End Region

#Region "Hire - ServiceType - TuitionStatus - ModificationRequested"


#End Region

#Region "Hire - ServiceType - TuitionStatus - Offered"


#End Region

#Region "Hire - ServiceType - TuitionStatus - RequestedCancellation"


#End Region

#Region "Hire - ServiceType - TuitionStatus - ValidationRequired"


#End Region

#Region "Hire - ServiceType - TuitionStatus - Waiting"


#End Region

#End Region

#End Region

#End Region

#End Region


#Region "InterestSource"

#Region "InterestSource - InterestSourceDsc"

 Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
   Get
     If Me.InterestSource Is Nothing Then Return Nothing
     ' When the collection's owning view model is itself an InterestSourceViewModel, that owner's
     ' lookup is returned directly, without comparing IDs or touching the cache.
     If DirectCast(Me.ParentCollection, Object) IsNot Nothing AndAlso DirectCast(Me.ParentCollection.ParentUpdateableViewModel, Object) IsNot Nothing AndAlso DirectCast(Me.ParentCollection.ParentUpdateableViewModel, Object).GetType Is GetType(InterestSourceViewModel) Then
       Return CType(Me.ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
     End If
     ' With no lookup list to search, whether the collection's shared list or the item's own, the
     ' result is Nothing.
     If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.InterestSourceLK Is Nothing Then Return Nothing
     If Me.ParentCollection Is Nothing AndAlso Me.InterestSourceLK Is Nothing Then Return Nothing
     'Test current iteration of child object
     If m_InterestSource_InterestSourceLK IsNot Nothing Then
       ' The cache counts only while its ID equals the stored InterestSource. For example, if the
       ' cache holds ID 3 and InterestSource is now 5, control jumps to the search below.
       If m_InterestSource_InterestSourceLK.ID <> Me.InterestSource Then GoTo FindLookup
       Return m_InterestSource_InterestSourceLK
     End If
FindLookup:
     ' An item in a collection searches the collection's shared list; a standalone item searches
     ' its own list. The first entry with an equal ID is cached.
     If Me.ParentCollection IsNot Nothing Then
       For Each loopLK In Me.ParentCollection.InterestSourceLK
         If loopLK.ID = Me.InterestSource Then
           m_InterestSource_InterestSourceLK = loopLK
           Exit For
         End If
       Next
     Else
       For Each loopLK In Me.InterestSourceLK
         If loopLK.ID = Me.InterestSource Then
           m_InterestSource_InterestSourceLK = loopLK
           Exit For
         End If
       Next
     End If
     Return m_InterestSource_InterestSourceLK
   End Get
   Set(value As LKInterestSourceViewModel)
     m_InterestSource_InterestSourceLK = value
     ' The ID is written only for a non-null lookup whose ID differs or when no ID is set.
     ' Assigning Nothing clears the cache but leaves InterestSource unchanged.
     If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso (Me.InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse Me.InterestSource Is Nothing) Then
       Me.InterestSource = m_InterestSource_InterestSourceLK.ID
       ' An attached item reports the change on its parent collection rather than on itself.
       If Me.Attached Then
         Me.ParentCollection.Modified = True
       Else
         Me.Modified = True
       End If
     End If
   End Set
 End Property

 Public ReadOnly Property InterestSource_DisplayName As String
   Get
     If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
     ' The null-conditional yields Nothing when no lookup resolves.
     Return Me.InterestSource_InterestSourceLK?.DisplayName
   End Get
 End Property




#End Region

#Region "InterestSource - Archive"

 <VSEditor("tblInterestSource", "Archive")>
 Public ReadOnly Property InterestSource_Archive As Boolean
   Get
     If Bootstrapper.IsDesignMode Then Return False
     ' An unresolved lookup gives a Nothing Boolean?, which converts to False for this Boolean
     ' property.
     Return Me.InterestSource_InterestSourceLK?.Archive
   End Get
 End Property

#End Region

#End Region


End Class
