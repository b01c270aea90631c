' Adds read-only properties to DLAdjustmentViewModel that expose fields of its related service
' type and subsidy lookup records. The subsidy lookup is found from the Subsidy ID and cached in
' m_Subsidy_SubsidyLK. The display-name and archive properties read through that lookup, and
' return fixed placeholders in design mode.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.Enums
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel


#Region " LKServiceType ServiceType Foreign Key Object "


#Region " ServiceType_SignTandCsText "




#End Region

#Region " ServiceType_Archive "

    <VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Reads Archive from the service type lookup object. The null-conditional access means
            ' no call is made when that lookup is Nothing.
            Return CType(ServiceType_ServiceTypeLK?.Archive, Boolean)
        End Get
    End Property




#End Region

#End Region

#Region " LKSubsidy Subsidy Foreign Key Object "

#Region " Subsidy_Subsidy_LKObject "

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    Public Property Subsidy_SubsidyLK As LKSubsidyViewModel
#Disable Warning BC42353 ' Function 'Subsidy_SubsidyLK' can crash at runtime because not all code paths return a value.
        Get
#Enable Warning BC42353 ' Function 'Subsidy_SubsidyLK' can crash at runtime because not all code paths return a value.
            ' Exit Property without a Return yields Nothing, which is why the missing-return
            ' warnings are disabled around this getter.
            If Subsidy Is Nothing Then Exit Property
            ' Run code normally for forign key objects
            If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubsidyViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, SubsidyViewModel).LKSubsidyViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubsidyLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso SubsidyLK Is Nothing Then
                Return Nothing
            Else
                If m_Subsidy_SubsidyLK IsNot Nothing Then
                    ' The cache is dropped when its ID no longer matches Subsidy. For example, if
                    ' the cached ID is 3 and Subsidy is now 5, the cache is cleared and the search
                    ' below finds the item with ID 5.
                    If m_Subsidy_SubsidyLK.ID <> Subsidy Then
                        m_Subsidy_SubsidyLK = Nothing
                    Else
                        Return m_Subsidy_SubsidyLK
                    End If
                End If
                ' The parent collection's SubsidyLK list is searched when there is one; otherwise
                ' this object's own SubsidyLK list is used. The search takes the first match, and
                ' if nothing matches, the cache stays Nothing.
                If ParentCollection IsNot Nothing Then
                    For Each Item As LKSubsidyViewModel In ParentCollection.SubsidyLK
                        If Item.ID = Subsidy Then
                            m_Subsidy_SubsidyLK = Item
                            Exit For
                        End If
                    Next
                Else
                    For Each Item As LKSubsidyViewModel In SubsidyLK
                        If Item.ID = Subsidy Then
                            m_Subsidy_SubsidyLK = Item
                            Exit For
                        End If
                    Next
                End If
                Return m_Subsidy_SubsidyLK
            End If
        End Get
        Set(value As LKSubsidyViewModel)
            ' Assigning Nothing only clears the cache and leaves the Subsidy ID as it was.
            m_Subsidy_SubsidyLK = value
            If m_Subsidy_SubsidyLK IsNot Nothing Then
                ' Subsidy is overwritten, and a change flagged, only when the ID differs or
                ' Subsidy is empty, so re-assigning the same item marks nothing as modified.
                If Subsidy <> m_Subsidy_SubsidyLK.ID Or Subsidy Is Nothing Then
                    Subsidy = m_Subsidy_SubsidyLK.ID
                    ' An attached item marks its parent collection as modified instead of itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property Subsidy_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing when no subsidy lookup resolves.
            Return Subsidy_SubsidyLK?.DisplayName
        End Get
    End Property

#End Region

#Region " Subsidy_SubsidyDsc "




#End Region

#Region " Subsidy_SubsidyFullDsc "




#End Region

#Region " Subsidy_SchoolID "





#End Region

#Region " Subsidy_SubsidyType "



#Region " Subsidy_SubsidyType "





#End Region

#End Region

#Region " Subsidy_SubsidyValue "





#End Region

#Region " Subsidy_SubsidyCoversOutOfSchoolActivity "




#End Region

#Region " Subsidy_SubsidyCoversTuition "




#End Region

#Region " Subsidy_SubsidyCoversHire "




#End Region

#Region " Subsidy_FromSchoolYear "




#End Region

#Region " Subsidy_ToSchoolYear "




#End Region

#Region " Subsidy_LimitToOne "




#End Region

#Region " Subsidy_OfferApplicants "




#End Region

#Region " Subsidy_Archive "

    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Reads Archive through the cached subsidy lookup, so the value follows the current
            ' Subsidy ID.
            Return CType(Subsidy_SubsidyLK?.Archive, Boolean)
        End Get
    End Property


#End Region

#End Region

End Class
