' Exposes the subsidy and VAT code lookup values of a group member as read-only view-model
' properties, and lists the member's earlier group history. The VAT code lookup resolves the
' member's nullable VATCode against a lookup list, taken from the parent collection when there is
' one and from the member itself otherwise, and caches the match in a field. The display name and
' archive flag read through that resolved lookup, so they all follow the same resolution and
' caching rules. In design mode each property returns a fixed placeholder instead of touching
' data.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.ComponentModel
Imports Azure.AI.OpenAI
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region "Messages"

#End Region

#Region "Models"
#End Region

#Region "ViewModels"
#End Region

#Region "Fields"

#End Region

#Region "Enums"
#End Region

#Region "Form Fields"

#Region "Subsidy_SubsidyType"

#Region "Custom Properties"


#End Region

#Region "Subsidy_SubsidyType: Core Properties"
#End Region

#Region "Subsidy_SubsidyType: Label, Visibility, Enabled and Mandatory"





#End Region

#End Region

#Region "Subsidy_SubsidyValue"

#Region "Custom Properties"

#End Region

#Region "Subsidy_SubsidyValue: Core Properties"


#End Region

#Region "Subsidy_SubsidyValue: Formatted, Label, Visibility, Enabled and Mandatory"




#End Region

#End Region

#Region "Subsidy_SubsidyCoversOutOfSchoolActivity"

#Region "Custom Properties"

#End Region

#Region "Subsidy_SubsidyCoversOutOfSchoolActivity: Core Properties"


#End Region

#Region "Subsidy_SubsidyCoversOutOfSchoolActivity: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region

#Region "Subsidy_SubsidyCoversTuition"

#Region "Custom Properties"

#End Region

#Region "Subsidy_SubsidyCoversTuition: Core Properties"


#End Region

#Region "Subsidy_SubsidyCoversTuition: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region

#Region "Subsidy_SubsidyCoversHire"

#Region "Custom Properties"

#End Region

#Region "Subsidy_SubsidyCoversHire: Core Properties"


#End Region

#Region "Subsidy_SubsidyCoversHire: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region

#Region "Subsidy_FromSchoolYear"

#Region "Custom Properties"

#End Region

#Region "Subsidy_FromSchoolYear: Core Properties"


#End Region

#Region "Subsidy_FromSchoolYear: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region

#Region "Subsidy_ToSchoolYear"

#Region "Custom Properties"

#End Region

#Region "Subsidy_ToSchoolYear: Core Properties"


#End Region

#Region "Subsidy_ToSchoolYear: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region

#Region "Subsidy_LimitToOne"

#Region "Custom Properties"

#End Region

#Region "Subsidy_LimitToOne: Core Properties"


#End Region

#Region "Subsidy_LimitToOne: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region

#Region "Subsidy_OfferApplicants"

#Region "Custom Properties"

#End Region

#Region "Subsidy_OfferApplicants: Core Properties"


#End Region

#Region "Subsidy_OfferApplicants: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region


#Region "Subsidy_Archive"

#Region "Custom Properties"

#End Region

#Region "Subsidy_Archive: Core Properties"

    ''' <summary>
    ''' Mirrors the Archive column of the linked subsidy lookup and returns False when no subsidy
    ''' lookup is resolved.
    ''' </summary>
    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive As Boolean
        Get
            ' Design mode returns a constant so the designer never evaluates the lookup chain.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            If m Is Nothing Then Return False

            Return m.Archive
        End Get
    End Property

#End Region

#Region "Subsidy_Archive: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region

#End Region

#Region "LK Form Fields"

#Region "VATCode_VATCodeLK"

#Region "Custom Properties"
#End Region

#Region "VATCode_VATCodeLK: Core Properties"

    ''' <summary>
    ''' Resolves the VAT code lookup view model for the current VATCode and caches it in
    ''' m_VATCode_VATCodeLK.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            ' With no VAT code set there is nothing to match, so the cache is neither read nor
            ' updated.
            If Not VATCode.HasValue Then Return Nothing

            ' When the owning view model is exactly a VATCodeViewModel (subclasses do not match
            ' GetType), its own lookup is returned directly, without comparing IDs.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(VATCodeViewModel) Then
                Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel

            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VATCodeLK Is Nothing Then
                ' A parent collection without a loaded lookup list gives no result, and no
                ' fallback to the member's own list is tried.
                Return Nothing

            ElseIf Me.ParentCollection Is Nothing AndAlso Me.VATCodeLK Is Nothing Then
                ' A standalone member needs its own lookup list, otherwise the result is Nothing.
                Return Nothing

            End If

            ' The cache is rebuilt only when it is empty or its ID no longer equals VATCode; for
            ' example, VATCode 3 with a cached ID of 5 clears the cache and scans again for ID 3.
            If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> Me.VATCode Then
                m_VATCode_VATCodeLK = Nothing
                ' attempt to retrieve cached FK
                If Me.ParentCollection IsNot Nothing Then
                    ' Linear scan where the first item with a matching ID wins; if none matches,
                    ' the cache stays Nothing and the scan repeats on the next read.
                    For Each lkmodel In Me.ParentCollection.VATCodeLK
                        If lkmodel.ID = Me.VATCode Then
                            m_VATCode_VATCodeLK = lkmodel
                            Exit For
                        End If
                    Next
                Else
                    For Each lkmodel In Me.VATCodeLK
                        If lkmodel.ID = Me.VATCode Then
                            m_VATCode_VATCodeLK = lkmodel
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_VATCode_VATCodeLK
        End Get
        Set(value As LKVATCodeViewModel)
            ' Assigning Nothing clears the cache but leaves VATCode unchanged.
            m_VATCode_VATCodeLK = value

            ' VATCode is copied only when it differs from the new ID or is still unset, so
            ' assigning the lookup that already matches does not mark anything modified.
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso (Me.VATCode <> m_VATCode_VATCodeLK.ID OrElse Not Me.VATCode.HasValue) Then
                Me.VATCode = m_VATCode_VATCodeLK.ID
                ' An attached member flags its parent collection as modified, and a detached
                ' member flags itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the resolved lookup's display name, or Nothing when no VAT code lookup resolves.
    ''' </summary>
    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

            ' Reads through VATCode_VATCodeLK, so it can fill or refresh the lookup cache as a
            ' side effect.
            Dim lk = Me.VATCode_VATCodeLK
            If lk Is Nothing Then Return Nothing

            Return lk.DisplayName
        End Get
    End Property


#End Region

#Region "VATCode_VATCodeLK: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region

#Region "VATCode_VATCodeLK"

#Region "VATCode_VATRate"

#Region "Custom Properties"

#End Region

#Region "VATCode_VATRate: Core Properties"


#End Region

#Region "VATCode_VATRate: Formatted, Label, Visibility, Enabled and Mandatory"




#End Region

#End Region

#Region "VATCode_Archive"

#Region "Custom Properties"

#End Region

#Region "VATCode_Archive: Core Properties"

    ''' <summary>
    ''' Mirrors the Archive column of the resolved VAT code lookup and returns False when none
    ''' resolves.
    ''' </summary>
    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False

            Dim m As LKVATCodeViewModel = Me.VATCode_VATCodeLK
            If m Is Nothing Then Return False

            Return m.Archive
        End Get
    End Property

#End Region

#Region "VATCode_Archive: Label, Visibility, Enabled and Mandatory"



#End Region

#End Region

#End Region

#End Region

#Region "Pick Lists"
#End Region

#Region "Lookup ViewModels (READONLY)"




#End Region

#Region "Derived Lookups (READONLY)"

#End Region

#Region "Child ViewModels"

#Region "GroupViewModel"

#Region "GroupViewModel: Core Properties"

#End Region

#End Region

#End Region

#Region "Enum Setters"
#End Region

#Region "Parent Info"
#End Region

#Region "Nav Property Get/Set"

#Region "GroupViewModel"

    Private m_GroupViewModel As GroupViewModel

#End Region

#End Region

#Region "Derived Properties"

#Region "MembershipIsExpanded"

    ''' <summary>
    ''' Boolean backing fields like this one start as False until set.
    ''' </summary>
    Private m_MembershipIsExpanded As Boolean

#End Region

#Region "WarningMessageVisible"


#End Region

#Region "TransferRequired"

    Private m_TransferRequired As Boolean

#End Region

#Region "Alumni"

    Private m_Alumni As Boolean

#End Region

#Region "GroupMemberHistory"

    ''' <summary>
    ''' Lists the sibling memberships in the parent collection that belong to the same pupil and the
    ''' same group, ordered by ascending academic year. It expects ParentCollection to be set.
    ''' </summary>
    Public ReadOnly Property GroupMemberHistory As IEnumerable(Of IPupilActivityViewModel)
        Get
            ' Where and OrderBy are deferred, so the filter runs again each time the result is
            ' enumerated and reflects the collection's current contents; this member itself is
            ' included when it matches.
            Return Me.ParentCollection.VmList.Where(Function(x)
                                                        ' Only out-of-school-activity items with status R,
                                                        ' M, S or A qualify, and AndAlso ensures the cast to
                                                        ' GroupMemberViewModel runs only on items that
                                                        ' already passed the earlier tests.
                                                        Return x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.OutOfSchoolActivity AndAlso
                                                               x.PupilID = Me.PupilID AndAlso
                                                               (x.Status = "R" OrElse
                                                                x.Status = "M" OrElse
                                                                x.Status = "S" OrElse
                                                                x.Status = "A") AndAlso
                                                               CType(x, GroupMemberViewModel).GroupID = Me.GroupID
                                                    End Function).OrderBy(Function(x) CType(x, GroupMemberViewModel).AcademicYearNo)
        End Get
    End Property


#End Region


#End Region

#Region "Collections"
#End Region

End Class
