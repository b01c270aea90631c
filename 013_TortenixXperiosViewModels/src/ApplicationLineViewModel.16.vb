' Supplies the lookup lists and the related activity-rate details that an application line view
' model binds to. Each lookup list property returns the parent collection's list when the line has
' a parent collection, and its private field otherwise. Each Available list first takes whatever
' GetAvailableLK returns, and otherwise filters the full list through FilterLookup.
' ActivityRate_ActivityRateLK turns the ActivityRate ID into a lookup view model and caches it in
' a field; the description, type, charge basis and plan type properties all read through it. Most
' of those fields have label, formatted-text and visibility companions that consult user-code
' hooks before falling back to built-in defaults.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel
    

#Region "Declarations"


#End Region

#Region " Lookups "

    ''' <summary>
    ''' Resolution order: a non-null GetAvailableLK result wins outright. Otherwise the full
    ''' ResourceGroupLK list is filtered under the key "ResourceGroup". When both are missing, the
    ''' result is Nothing rather than an empty list.
    ''' </summary>
    Public ReadOnly Property [AvailableResourceGroupLK] As List(Of LKResourceGroupViewModel)
        Get
            Dim lkList = GetAvailableLK(Of LKResourceGroupViewModel)()
            If lkList IsNot Nothing Then
                ' ToList builds a new List, so callers get their own list and not the sequence
                ' GetAvailableLK produced.
                Return lkList.ToList
            End If

            If ResourceGroupLK IsNot Nothing Then
                Return FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
            End If

            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' While the line belongs to a collection, the getter returns the collection's list, so every
    ''' line in it sees the same list. The setter writes only m_ServiceTypeLK, and the getter reads
    ''' that field only when ParentCollection is Nothing.
    ''' </summary>
    Public Overloads Property [ServiceTypeLK] As List(Of LKServiceTypeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ServiceTypeLK
            End If

            Return m_ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            ' On a reported change, the notification names "ServiceType" and not this list
            ' property.
            If ChangePropertyValue(m_ServiceTypeLK, value, "") Then
                RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same order as AvailableResourceGroupLK. The fallback filters ServiceTypeLK, so
    ''' it is inherited from the parent collection's list when one exists.
    ''' </summary>
    Public ReadOnly Property [AvailableServiceTypeLK] As List(Of LKServiceTypeViewModel)
        Get
            Dim lkList = GetAvailableLK(Of LKServiceTypeViewModel)()
            If lkList IsNot Nothing Then
                Return lkList.ToList
            End If

            If ServiceTypeLK IsNot Nothing Then
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            End If

            Return Nothing

        End Get
    End Property


    ''' <summary>
    ''' Shares the collection's list when a parent collection exists; otherwise it uses m_SubjectLK,
    ''' the only storage the setter touches.
    ''' </summary>
    Public Overloads Property [SubjectLK] As List(Of LKSubjectViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SubjectLK
            End If

            Return m_SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value, "") Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A GetAvailableLK result takes priority. Otherwise SubjectLK is filtered under the key
    ''' "Subject", and Nothing is returned when neither source exists.
    ''' </summary>
    Public ReadOnly Property [AvailableSubjectLK] As List(Of LKSubjectViewModel)
        Get
            Dim lkList = GetAvailableLK(Of LKSubjectViewModel)()
            If lkList IsNot Nothing Then
                Return lkList.ToList
            End If

            If SubjectLK IsNot Nothing Then
                Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            End If

            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Same sharing rule as the other lookup lists. A value set here is visible only once
    ''' ParentCollection is Nothing.
    ''' </summary>
    Public Overloads Property [VATCodeLK] As List(Of LKVATCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.VATCodeLK
            End If

            Return m_VATCodeLK
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            ' On a change, the notification is raised for "VATCode" rather than "VATCodeLK".
            If ChangePropertyValue(m_VATCodeLK, value, "") Then
                RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK first, then VATCodeLK filtered under the key "VATCode", then Nothing.
    ''' </summary>
    Public ReadOnly Property [AvailableVATCodeLK] As List(Of LKVATCodeViewModel)
        Get
            Dim lkList = GetAvailableLK(Of LKVATCodeViewModel)()
            If lkList IsNot Nothing Then
                Return lkList.ToList
            End If

            If VATCodeLK IsNot Nothing Then
                Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
            End If

            Return Nothing

        End Get
    End Property

#End Region

#Region " Related Models "


    ''' <summary>
    ''' Maps the ActivityRate ID to its lookup view model. The result is cached in
    ''' m_ActivityRate_ActivityRateLK and searched for again only when the cached item's ID no
    ''' longer matches ActivityRate.
    ''' </summary>
    Public Property [ActivityRate_ActivityRateLK] As LKActivityRateViewModel
        Get
            ' ActivityRate is nullable, and an unset rate yields Nothing before any list is
            ' consulted.
            Dim curValue = [ActivityRate]
            If curValue Is Nothing Then

                Return Nothing

            End If

            ' When the owning view model is exactly ActivityRateViewModel (a subclass fails the
            ' GetType test), its own lookup view model is returned without comparing IDs.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(ActivityRateViewModel) Then
                Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
            End If

            ' These two guards return Nothing when there is no list to search, which keeps the For
            ' Each loops below off a null list.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ActivityRateLK Is Nothing Then
                Return Nothing
            End If

            If Me.ParentCollection Is Nothing AndAlso Me.ActivityRateLK Is Nothing Then
                Return Nothing
            End If

            ' Cache check. For example, if ActivityRate is 12 and the cached item has ID 7, the
            ' cache is cleared and the list is searched for ID 12. If ActivityRate is 12 and the
            ' cached ID is 12, the cached item is returned directly.
            If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> curValue Then

                ' Clearing first means an ID that is missing from the list gives Nothing and never
                ' leaves a stale item behind.
                m_ActivityRate_ActivityRateLK = Nothing
                'Get the right one for this parent
                If Me.ParentCollection IsNot Nothing Then
                    ' The search uses the collection's shared list when the line has a parent
                    ' collection, and the line's own ActivityRateLK otherwise. Only one list is
                    ' ever searched.
                    For Each lkVM As LKActivityRateViewModel In Me.ParentCollection.ActivityRateLK
                        If lkVM.ID = curValue Then
                            m_ActivityRate_ActivityRateLK = lkVM
                            ' With duplicate IDs, the first match in list order wins.
                            Exit For
                        End If
                    Next
                Else
                    For Each lkVM As LKActivityRateViewModel In Me.ActivityRateLK
                        If lkVM.ID = curValue Then
                            m_ActivityRate_ActivityRateLK = lkVM
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As Tortenix.Xperios.ViewModels.LKActivityRateViewModel)
            ' The field is assigned even when value is Nothing. Clearing the selection this way
            ' leaves ActivityRate unchanged, so the next get re-resolves from the old ID.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing Then
                ' If ActivityRate has no value, the comparison yields a null Boolean. The next
                ' line treats that case as different.
                Dim isDifferent As System.Nullable(Of Boolean) = ([ActivityRate] <> m_ActivityRate_ActivityRateLK.ID)
                ' Examples: ActivityRate Nothing with selected ID 5 gives True, so ActivityRate
                ' becomes 5. ActivityRate 5 with selected ID 5 gives False, and nothing is written
                ' or marked modified.
                isDifferent = If([ActivityRate].HasValue, isDifferent, True)
                If isDifferent Then
                    'Change the parent value to the selected lookup
                    [ActivityRate] = m_ActivityRate_ActivityRateLK.ID
                    ' An attached line flags its parent collection as modified; a detached line
                    ' flags only itself.
                    If Attached Then
                        'Fire the update if attached
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the display name of the resolved activity rate. In design mode it returns a fixed
    ''' placeholder, so designers never run the lookup.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DisplayName]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            ' Reads the lookup once into a local, so the resolution logic runs only once per get.
            Dim rViewModel = ActivityRate_ActivityRateLK
            If rViewModel Is Nothing Then
                Return Nothing
            End If
            Return rViewModel.DisplayName

        End Get

    End Property

    ''' <summary>
    ''' The attribute links this value to column ActivityRateDsc of tblActivityRate, with a maximum
    ''' length of 500. The value is Nothing whenever the rate cannot be resolved.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc",
                         MaxLength:=500)>
        Public ReadOnly Property [ActivityRate_ActivityRateDsc]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            End If

            Dim rViewModel = ActivityRate_ActivityRateLK
            If rViewModel Is Nothing Then
                Return Nothing
            End If
            Return rViewModel.ActivityRateDsc

        End Get

    End Property

    ''' <summary>
    ''' A user-code override from UserGetLabelDsc takes priority. Otherwise the language string
    ''' keyed "ActivityRateDsc" is used, with "Activity Rate" passed as its second argument.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateDsc_Label]() As String
        Get
            Dim dspOverrideVal = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateDsc", dspOverrideVal) Then
                Return dspOverrideVal
            End If

            Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")

        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from user code are final. Under Default, the field is visible in any view mode
    ''' other than Existing. For an existing record, it is hidden when the description is empty.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateDsc_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Existing Then
                        Return True
                    End If

                    ' In Visual Basic, comparing Nothing to "" with = gives True. An unresolved
                    ' rate therefore hides the field just as an empty description does.
                    If [ActivityRate_ActivityRateDsc] = "" Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Design mode returns "D", one of the codes the formatted property below can translate.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType",
                         MaxLength:=1)>
        Public ReadOnly Property [ActivityRate_ActivityRateType]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            End If

            Dim rViewModel = ActivityRate_ActivityRateLK
            If rViewModel Is Nothing Then
                Return Nothing
            End If
            Return rViewModel.ActivityRateType

        End Get

    End Property

    ''' <summary>
    ''' The user-code formatter wins when it reports a value. Otherwise a Nothing code yields ""
    ''' rather than Nothing.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateType_Formatted]() As String
        Get
            Dim formatVal = ""
            If UserGetFormattedValue("ActivityRate_ActivityRateType", formatVal) Then
                Return formatVal
            End If

            If ActivityRate_ActivityRateType Is Nothing Then
                Return ""
            End If

            ' Translates the single-letter code. For example, "S" becomes "Indirect Tuition
            ' Charge", and any code not listed gives "".
            Select Case ActivityRate_ActivityRateType
                Case "D"
                    Return "Direct Tuition Charge"
                Case "G"
                    Return "Group Membership Charge"
                Case "H"
                    Return "Hire Charge"
                Case "S"
                    Return "Indirect Tuition Charge"
                Case "W"
                    Return "Workshop"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same label rule as the description: user override first, then the language string keyed
    ''' "ActivityRateType".
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateType_Label]() As String
        Get
            Dim dspOverrideVal = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateType", dspOverrideVal) Then
                Return dspOverrideVal
            End If

            Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")

        End Get
    End Property

    ''' <summary>
    ''' Same Default rule as the description. The field is always visible for records that are not
    ''' Existing, and hidden on existing records when the code is empty or unresolved.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateType_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Existing Then
                        Return True
                    End If

                    If [ActivityRate_ActivityRateType] = "" Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Visibility for one option of the type list. Unlike the field-level check, Default always
    ''' shows the option, whatever the current code. Only Hide, or a hook result outside the three
    ''' known values, hides it.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateType_DirectTuitionCharge_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule, keyed on "ActivityRate_ActivityRateType_GroupMembershipCharge".
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateType_GroupMembershipCharge_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule for the hire charge option.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateType_HireCharge_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule for the indirect tuition option, which corresponds to code "S" in the
    ''' formatter.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule for the workshop option.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateType_Workshop_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Linked to column ActivityRateChargeBasis of tblActivityRate, with a maximum length of 1.
    ''' Design mode returns "H".
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis",
                         MaxLength:=1)>
        Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "H"
            End If

            Dim rViewModel = ActivityRate_ActivityRateLK
            If rViewModel Is Nothing Then
                Return Nothing
            End If
            Return rViewModel.ActivityRateChargeBasis

        End Get

    End Property

    ''' <summary>
    ''' The user formatter first, then "" for a Nothing code, then translation of the known letters.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis_Formatted]() As String
        Get
            Dim formatVal = ""
            If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", formatVal) Then
                Return formatVal
            End If

            If ActivityRate_ActivityRateChargeBasis Is Nothing Then
                Return ""
            End If

            ' For example, "M" becomes "Monthly" and "Y" becomes "Charge per Year/Provision".
            ' Unlisted letters give "".
            Select Case ActivityRate_ActivityRateChargeBasis
                Case "H"
                    Return "Charge per Hour"
                Case "M"
                    Return "Monthly"
                Case "P"
                    Return "ProvisionRate"
                Case "S"
                    Return "Charge per Session"
                Case "T"
                    Return "Charge per Term"
                Case "Y"
                    Return "Charge per Year/Provision"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Label for the charge basis: user override first, then the language string keyed
    ''' "ActivityRateChargeBasis".
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis_Label]() As String
        Get
            Dim dspOverrideVal = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", dspOverrideVal) Then
                Return dspOverrideVal
            End If

            Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")

        End Get
    End Property

    ''' <summary>
    ''' Default shows the field for any view mode other than Existing. On existing records it hides
    ''' the field when the charge basis is empty or the rate is unresolved.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Existing Then
                        Return True
                    End If

                    If [ActivityRate_ActivityRateChargeBasis] = "" Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Option visibility for the hourly basis. The hook key uses the suffix HourlyRate, not the
    ''' letter "H" the formatter reads. Default shows the option.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule, keyed on the "Monthly" suffix.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis_Monthly_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule for the provision-rate option.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule. The key suffix SessionRate matches the option the formatter shows for
    ''' "S".
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis_SessionRate_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule for the term option, which corresponds to "T".
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis_TermRate_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule for the yearly option, which corresponds to "Y".
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityRateChargeBasis_YearRate_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Linked to column ActivityPlanType of tblActivityRate, with a maximum length of 1. Design
    ''' mode returns "C", which the formatter turns into "Classroom Lesson".
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType",
                         MaxLength:=1)>
        Public ReadOnly Property [ActivityRate_ActivityPlanType]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            End If

            Dim rViewModel = ActivityRate_ActivityRateLK
            If rViewModel Is Nothing Then
                Return Nothing
            End If
            Return rViewModel.ActivityPlanType

        End Get

    End Property

    ''' <summary>
    ''' Resolution order is user formatter, then "" for Nothing, then the code table.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityPlanType_Formatted]() As String
        Get
            Dim formatVal = ""
            If UserGetFormattedValue("ActivityRate_ActivityPlanType", formatVal) Then
                Return formatVal
            End If

            If ActivityRate_ActivityPlanType Is Nothing Then
                Return ""
            End If

            ' For example, "I" becomes "Individual Lesson" and "U" becomes "Undefined". Codes
            ' outside the table fall through to "".
            Select Case ActivityRate_ActivityPlanType
                Case "C"
                    Return "Classroom Lesson"
                Case "F"
                    Return "First Period"
                Case "G"
                    Return "Group Lesson"
                Case "I"
                    Return "Individual Lesson"
                Case "M"
                    Return "Misc"
                Case "S"
                    Return "Shared Lesson"
                Case "U"
                    Return "Undefined"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Label for the plan type: user override first, then the language string keyed
    ''' "ActivityPlanType".
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityPlanType_Label]() As String
        Get
            Dim dspOverrideVal = ""
            If UserGetLabelDsc("ActivityRate_ActivityPlanType", dspOverrideVal) Then
                Return dspOverrideVal
            End If

            Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")

        End Get
    End Property

    ''' <summary>
    ''' Same field-level rule as the other activity-rate fields. On existing records, an empty or
    ''' unresolved plan type hides the field.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityPlanType_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Existing Then
                        Return True
                    End If

                    If [ActivityRate_ActivityPlanType] = "" Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for classroom lessons. Default always shows the option, and only Hide
    ''' or an unknown hook result hides it.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityPlanType_ClassroomLesson_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule for the first-period option, keyed on
    ''' "ActivityRate_ActivityPlanType_FirstPeriod".
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ActivityPlanType_FirstPeriod_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


End Class
