' A list view model over RequestConnectionViewModel items that supplies localisable column labels,
' lookup lists for the item fields, and a hook for signalling pending changes to the root view
' model. Each label property tries a user-defined label first and falls back to the language
' string for the same key. Each lookup pair either forwards to the parent view model by property
' name or, when the collection is not a dependency, holds its own list and derives the available
' subset with FilterLookup. The constructor stores the root, the parent and the dependency flag
' before calling InitialiseViewModel. IncrementUpdateStages adds one to the root's UpdateStages
' counter only when at least one item carries pending changes.
Imports Tortenix.Xperios.Models
Imports System.Collections.Generic
Imports System.Linq

Partial Public Class RequestConnectionViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)

#Region "Constructors"

    ''' <summary>
    ''' Builds the collection for a given root and parent. IsDependancyViewModel defaults to True,
    ''' so unless False is passed every lookup getter below reads from ParentViewModel instead of
    ''' from the local backing fields.
    ''' </summary>
    Sub New(ByVal RootViewModel As IUpdateableViewModel,
            ByVal ParentViewModel As IUpdateableViewModel,
            Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
        ' Marks the collection as not complex before any of its state is set up.
        MyBase.ComplexViewModel = False
        ' Root, parent and dependency flag are all assigned before InitialiseViewModel, so they
        ' are already in place when initialisation runs. The lookup getters dereference
        ' ParentViewModel whenever the flag is True, so a dependency collection needs a non-null
        ' parent.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        MyBase.InitialiseViewModel()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Every _ColLabel property follows the same pattern. If UserGetLabelDsc returns True,
    ''' LabelValue is returned as it stands after that call. Otherwise LabelValue is replaced by the
    ''' language string for the same key, with the readable text passed as the second argument. For
    ''' example, with no user label for "ActivityPlan", the result comes from
    ''' GetLanguageString("ActivityPlan", "Activity Plan").
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ColLabel As String
        Get
            ' Initialised before being passed to UserGetLabelDsc, so the variable always has a
            ' value going into the call.
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property BeenInCare_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("BeenInCare", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' The key passed to both lookups is the field name without the _ColLabel suffix. Renaming the
    ''' property does not change which label is found; only the string literal does.
    ''' </summary>
    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("ContactID", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("DietaryNeeds", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Here the key and the second argument are the same text ("DOB"), so the language lookup and
    ''' its second argument agree even when no translation exists.
    ''' </summary>
    Public ReadOnly Property DOB_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("DOB", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property Email_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("Email", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("Email", "Email")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property EthnicGroup_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("EthnicGroup", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Longer keys follow the same rule. The text "Ethnicity Self Identify" is the field name split
    ''' into words, passed as the second argument to GetLanguageString.
    ''' </summary>
    Public ReadOnly Property EthnicitySelfIdentify_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("EthnicitySelfIdentify", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property FirstName_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("FirstName", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property Gender_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("Gender", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("Gender", "Gender")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property GenderSelfIdentify_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("GenderSelfIdentify", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' The column key is "HireRemission", while the matching lookup below filters under
    ''' "Remission". Label keys and lookup filter keys are independent strings.
    ''' </summary>
    Public ReadOnly Property HireRemission_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("HireRemission", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("HireRemission", "Hire Remission")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property HireRequired_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("HireRequired", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property LastName_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("LastName", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property LookedAfterChild_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("LookedAfterChild", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property MedicalNotes_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("MedicalNotes", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property NationalityCode_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("NationalityCode", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property Pronouns_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("Pronouns", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("PupilID", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property RelationshipType_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("RelationshipType", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("RelationshipType", "Relationship Type")
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' The identifier column for the collection's own items follows the same label pattern as the
    ''' data columns.
    ''' </summary>
    Public ReadOnly Property RequestConnectionID_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("RequestConnectionID", "Request Connection ID")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property RequestConnectionStatus_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionStatus", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("RequestConnectionStatus", "Request Connection Status")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property RequestDateTime_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("RequestDateTime", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("RequestDateTime", "Request Date Time")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("ResourceGroup", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property ResourceType_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("ResourceType", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property SchoolID_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("SchoolID", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property SchoolYearOffset_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("SchoolYearOffset", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' As with DOB, the key and the second argument are identical ("SEND").
    ''' </summary>
    Public ReadOnly Property SEND_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("SEND", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("SEND", "SEND")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property SpecialAccess_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("SpecialAccess", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("SpecialAccess", "Special Access")
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' The column key is "TeacherID", while AvailableTeacherLK filters under "Teacher".
    ''' </summary>
    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("TeacherID", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property TimeInCare_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("TimeInCare", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property YoungCarer_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If Not Me.UserGetLabelDsc("YoungCarer", LabelValue) Then LabelValue = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Signals the root that this collection has something to save. It exits early with no root.
    ''' Otherwise it increments UpdateStages by exactly one if any item has an ItemModelBase that
    ''' reports added, modified or deleted. For example, five items with two modified and one new
    ''' still add 1, and five unchanged items add 0.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        ' RootViewModel is dereferenced below to increment its counter, so a missing root ends the
        ' call with no effect.
        If Me.RootViewModel Is Nothing Then Exit Sub

        ' Items whose ItemModelBase is Nothing are skipped by the AndAlso short-circuit rather
        ' than raising. The whole list is filtered before the count is compared with zero.
        If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count = 0 Then Exit Sub
        ' The counter is raised once per call, not once per changed item. Calling this method
        ' twice with pending changes adds 2.
        RootViewModel.UpdateStages += 1

    End Sub

#Region "Lookups"

    ''' <summary>
    ''' Local store for the ethnic group lookup. The getter reads it only when IsDependancyViewModel
    ''' is False.
    ''' </summary>
    Private m_EthnicGroupLK As List(Of LKEthnicGroupViewModel)
    ''' <summary>
    ''' In dependency mode the getter asks the parent for its value named "EthnicGroupLK", so the
    ''' parent must expose a value under that exact name. The setter always writes the local field,
    ''' so a list assigned here is returned by the getter only when the collection is not a
    ''' dependency.
    ''' </summary>
    Public Property EthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKEthnicGroupViewModel))("EthnicGroupLK")
            Else
                Return m_EthnicGroupLK
            End If
        End Get
        Set(value As List(Of LKEthnicGroupViewModel))
            m_EthnicGroupLK = value
        End Set
    End Property
    ''' <summary>
    ''' Dependency mode returns the parent's "AvailableEthnicGroupLK". Otherwise the list is
    ''' computed on each read by FilterLookup, using the field name "EthnicGroup" and the full
    ''' EthnicGroupLK list.
    ''' </summary>
    Public ReadOnly Property AvailableEthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKEthnicGroupViewModel))("AvailableEthnicGroupLK")
            Else
                ' EthnicGroupLK is read through the property, and in this branch the property
                ' returns the local field. The filter therefore works on whatever list was last
                ' assigned locally.
                Return Me.FilterLookup(Of LKEthnicGroupViewModel)("EthnicGroup", EthnicGroupLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same forwarding scheme as the ethnic group lookup, keyed "GenderLK" on the parent.
    ''' </summary>
    Private m_GenderLK As List(Of LKGenderViewModel)
    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGenderViewModel))("GenderLK")
            Else
                Return m_GenderLK
            End If
        End Get
        Set(value As List(Of LKGenderViewModel))
            m_GenderLK = value
        End Set
    End Property
    ''' <summary>
    ''' The non-dependency branch filters GenderLK under the field name "Gender". The dependency
    ''' branch relies on the parent exposing "AvailableGenderLK".
    ''' </summary>
    Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGenderViewModel))("AvailableGenderLK")
            Else
                Return Me.FilterLookup(Of LKGenderViewModel)("Gender", GenderLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Holds relationship type options locally. The getter returns this field only when the
    ''' collection is not a dependency.
    ''' </summary>
    Private m_RelationshipTypeLK As List(Of LKRelationshipTypeViewModel)
    Public Property RelationshipTypeLK As List(Of LKRelationshipTypeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRelationshipTypeViewModel))("RelationshipTypeLK")
            Else
                Return m_RelationshipTypeLK
            End If
        End Get
        Set(value As List(Of LKRelationshipTypeViewModel))
            m_RelationshipTypeLK = value
        End Set
    End Property
    ''' <summary>
    ''' Parent name "AvailableRelationshipTypeLK" in dependency mode. Otherwise the list comes from
    ''' FilterLookup keyed "RelationshipType", the same string used for the RelationshipType column
    ''' label.
    ''' </summary>
    Public ReadOnly Property AvailableRelationshipTypeLK As List(Of LKRelationshipTypeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRelationshipTypeViewModel))("AvailableRelationshipTypeLK")
            Else
                Return Me.FilterLookup(Of LKRelationshipTypeViewModel)("RelationshipType", RelationshipTypeLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The remission lookup serves the HireRemission column, but its property and parent key use
    ''' "Remission".
    ''' </summary>
    Private m_RemissionLK As List(Of LKRemissionViewModel)
    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("RemissionLK")
            Else
                Return m_RemissionLK
            End If
        End Get
        Set(value As List(Of LKRemissionViewModel))
            m_RemissionLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtering uses "Remission", not "HireRemission". Any change to the item field name must be
    ''' matched here and in the parent's "AvailableRemissionLK".
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("AvailableRemissionLK")
            Else
                Return Me.FilterLookup(Of LKRemissionViewModel)("Remission", RemissionLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resource group options, forwarded to the parent's "ResourceGroupLK" in dependency mode.
    ''' </summary>
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("ResourceGroupLK")
            Else
                Return m_ResourceGroupLK
            End If
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            m_ResourceGroupLK = value
        End Set
    End Property
    ''' <summary>
    ''' Keyed "ResourceGroup" for FilterLookup, matching the ResourceGroup column key above.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("AvailableResourceGroupLK")
            Else
                Return Me.FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resource type options. As with every lookup here, assigning a list while
    ''' IsDependancyViewModel is True stores it without affecting what the getter returns.
    ''' </summary>
    Private m_ResourceTypeLK As List(Of LKResourceTypeViewModel)
    Public Property ResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKResourceTypeViewModel))("ResourceTypeLK")
            Else
                Return m_ResourceTypeLK
            End If
        End Get
        Set(value As List(Of LKResourceTypeViewModel))
            m_ResourceTypeLK = value
        End Set
    End Property
    ''' <summary>
    ''' Parent name "AvailableResourceTypeLK" in dependency mode. Otherwise FilterLookup runs with
    ''' "ResourceType" over ResourceTypeLK.
    ''' </summary>
    Public ReadOnly Property AvailableResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKResourceTypeViewModel))("AvailableResourceTypeLK")
            Else
                Return Me.FilterLookup(Of LKResourceTypeViewModel)("ResourceType", ResourceTypeLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Teacher options serving the TeacherID column. The property and the parent key are named
    ''' "TeacherLK".
    ''' </summary>
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filters under "Teacher" rather than "TeacherID". The parent must expose "AvailableTeacherLK"
    ''' for dependency collections.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
            Else
                Return Me.FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            End If
        End Get
    End Property

#End Region

#End Region

End Class
