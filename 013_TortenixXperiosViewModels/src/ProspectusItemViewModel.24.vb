' Keeps a prospectus item's dependent fields consistent when one is edited, and tells the bound
' views what to show, label and tooltip. PropertyModified runs after the base handler and reacts
' to each edited property. It clears fields that no longer apply, keeps the age range and the
' school-year range mutually exclusive (-9 marks an unset school year, 0 an unset age), and raises
' change notifications for derived properties. UserCodeCheckVisibility reads those same values to
' hide, force-show or leave each field to the default (Notspecified), so the notifications raised
' earlier are what prompt views to ask again. The label and tooltip overrides change texts for
' tuition items and for items not linked to terms, and hand everything else to the base class.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Property Modified"

    ''' <summary>
    ''' Calls the base handler first, then applies side effects keyed on the edited property's name.
    ''' OldValue is only read for the activity-plan checkbox. Names are matched as literal strings,
    ''' so renaming a property means updating its case here and in the visibility, label and tooltip
    ''' overrides below.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)

        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        Select Case PropertyName
            Case "HireAvailable"
                RaisePropertyChanged("HireInformationForm_Visible")

            Case "Activity"
                ' Activity titles are copied only when a primary language view model exists;
                ' otherwise neither the language title nor the item title changes.
                If PrimaryProspectusItemLanguageViewModel IsNot Nothing Then
                    PrimaryProspectusItemLanguageViewModel.Title = Activity_ActivityDsc
                    Title = Activity_ActivityDsc
                End If

                ' The activity choice affects collection-level state, so the parent collection is
                ' notified as well as this item's filtered rate list.
                ParentCollection.RaisePropertyChanged("SubjectsVisible")
                ParentCollection.RaisePropertyChanged("DisplayTemplate")
                RaisePropertyChanged("ActivityRateLKFilteredList")

            ' Linking to terms changes which term session fields are visible and how Term1Sessions
            ' is labelled, so each dependent property is re-raised.
            Case "LinkedToTerms"
                RaisePropertyChanged("ActivityRateLKFilteredList")
                RaisePropertyChanged("Term1Sessions_Label")
                RaisePropertyChanged("Term1Sessions_Visible")
                RaisePropertyChanged("Term2Sessions_Visible")
                RaisePropertyChanged("Term3Sessions_Visible")
                RaisePropertyChanged("Term4Sessions_Visible")
                RaisePropertyChanged("Term5Sessions_Visible")
                RaisePropertyChanged("Term6Sessions_Visible")

            Case "ActivityPlan_IsChecked"
                ' With no plans available an error is shown and the method exits before
                ' ActivityPlanPair is touched, so the pair keeps its previous value.
                If ActivityPlanList.Count = 0 Then
                    DisplayErrorMessage("Select Activity Plan", "No Activities have been defined for this Venue", True)
                    Exit Sub
                End If

                ' OldValue is the checkbox state before the edit. For example, moving from False
                ' to True selects the first available plan, and unchecking (old value True) clears
                ' the pair.
                If CBool(CObj(OldValue)) = False Then
                    ActivityPlanPair = ActivityPlanList.FirstOrDefault
                Else
                    ActivityPlanPair = Nothing
                End If

            Case "ServiceType"
                ' Frequency and term linkage only apply to equipment, so any other category resets
                ' both.
                If ServiceType_ServiceTypeCategory <> ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                    Frequency = 0
                    LinkedToTerms = False
                End If

                ' Only the first rate is checked against the new filtered list; if it is no longer
                ' offered, all four rates are cleared together so that rates 2 to 4 never outlive
                ' rate 1.
                If ActivityRate1 IsNot Nothing Then
                    If ActivityRateLKFilteredList.Any(Function(a) a.ID = ActivityRate1) = False Then
                        ActivityRate1 = Nothing
                        ActivityRate2 = Nothing
                        ActivityRate3 = Nothing
                        ActivityRate4 = Nothing
                    End If
                End If

                ' An empty property name asks for a refresh of every property, because the service
                ' type feeds most of the visibility rules below.
                RaisePropertyChanged(String.Empty)

            Case "Frequency"
                RaisePropertyChanged("LinkedToTerms_Visible")
                RaisePropertyChanged("MinimumFrequencyUnit_Visible")
                RaisePropertyChanged("MaximumFrequencyUnit_Visible")
                RaisePropertyChanged("ActivityRateLKFilteredList")

                ' Term linkage makes no sense without a frequency. This matches the LinkedToTerms
                ' visibility rule, which hides that field for equipment whose frequency is None.
                If Frequency = ProspectusItemModel.FrequencyEnum.None Then
                    LinkedToTerms = False
                End If

                RaisePropertyChanged("FrequencyNone")
                RaisePropertyChanged("FrequencyDaily")
                RaisePropertyChanged("FrequencyTermly")

            Case "TeacherID"
                RaisePropertyChanged("TeacherApprovalRequired_Visible")

            Case "AgeFrom", "AgeTo"
                ' Age and school year are alternatives. For example, setting AgeFrom to 5 resets
                ' both school years to -9 and hides the school-year fields. If these assignments
                ' re-enter this method, the sentinel values make the opposite test false, so the
                ' cascade stops.
                If AgeFrom <> 0 OrElse AgeTo <> 0 Then
                    FromSchoolYear = -9
                    ToSchoolYear = -9
                End If

                RaisePropertyChanged("FromSchoolYear_Visible")
                RaisePropertyChanged("ToSchoolYear_Visible")

            Case "FromSchoolYear", "ToSchoolYear"
                ' This is the mirror of the age rule: setting FromSchoolYear to 3 zeroes AgeFrom
                ' and AgeTo. Setting a year back to -9 leaves the ages alone.
                If FromSchoolYear <> -9 OrElse ToSchoolYear <> -9 Then
                    AgeFrom = 0
                    AgeTo = 0
                End If

                RaisePropertyChanged("AgeFrom_Visible")
                RaisePropertyChanged("AgeTo_Visible")

        End Select
    End Sub

#End Region

#Region "Modified Changed"

    ''' <summary>
    ''' The modified flag is pushed up to the parent view model only when it becomes True; clearing
    ''' it here never resets the parent.
    ''' </summary>
    Public Overrides Sub ModifiedChanged()
        MyBase.ModifiedChanged()

        If Modified Then
            If ParentCollection.ParentViewModel IsNot Nothing Then
                ParentCollection.ParentViewModel.Modified = True
            End If
        End If
    End Sub

#End Region

#Region "User Code Check Visibility"

    ''' <summary>
    ''' Hide forces a field hidden, Show forces it visible, and Notspecified leaves the decision to
    ''' the default behaviour. Names not listed here fall through to the base implementation.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "VATCode"
                If XperiosViewModel.CurrentConfiguration.UseVAT Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "HireInformationForm"
                If HireAvailable Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            ' The four rate fields return Notspecified explicitly, so the base rule for these
            ' names is bypassed.
            Case "ActivityRate1"
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            Case "ActivityRate2"
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            Case "ActivityRate3"
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            Case "ActivityRate4"
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            ' These fields belong only to direct-tuition service types; the category is cast to
            ' the enum before the check.
            Case "RequestCurrentLevel", "TeacherID", "AdditionalInformationForm", "HireAvailable"
                If ServiceTypeModel.IsDirectTuitionServiceType(CType(ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) = False Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            ' For example, a tuition item shows both fields (relabelled as durations), an
            ' equipment item with Daily or Hourly frequency shows them, and any other case hides
            ' them.
            Case "MinimumFrequencyUnit", "MaximumFrequencyUnit"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                If Frequency = ProspectusItemModel.FrequencyEnum.Daily OrElse Frequency = ProspectusItemModel.FrequencyEnum.Hourly Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "ActivityPlan"
                If ServiceTypeModel.IsTuitionServiceType(CType(ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) AndAlso ServiceType_DirectPurchase Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "Frequency"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            ' Only equipment with frequency None hides this field. For other categories it stays
            ' at Notspecified, even though PropertyModified forces its value to False when the
            ' service type is not equipment.
            Case "LinkedToTerms"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                    If Frequency <> ProspectusItemModel.FrequencyEnum.None Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    End If
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            ' Teacher approval is offered only for tuition items that already have a teacher,
            ' which is why a TeacherID change re-raises this field's visibility.
            Case "TeacherApprovalRequired"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition AndAlso TeacherID IsNot Nothing Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            ' Age fields are hidden for non-direct-tuition items or when a school year is in use.
            ' Otherwise they are forced visible in edit mode and hidden in any other mode, even
            ' when they hold values.
            Case "AgeFrom", "AgeTo"
                If ServiceTypeModel.IsDirectTuitionServiceType(CType(ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) = False Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                ElseIf FromSchoolYear <> -9 OrElse ToSchoolYear <> -9 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

            Case "FromSchoolYear", "ToSchoolYear"
                If ServiceTypeModel.IsDirectTuitionServiceType(CType(ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) = False Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                ElseIf AgeFrom <> 0 OrElse AgeTo <> 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

                ' Outside edit mode only the school years actually set are shown. For example,
                ' FromSchoolYear 2 and ToSchoolYear -9 shows From and hides To.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    If PropertyName = "FromSchoolYear" Then
                        If FromSchoolYear = -9 Then
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                        End If
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Else
                        If ToSchoolYear = -9 Then
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                        End If
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    End If
                End If

            ' Term 1 sessions show for every tuition item whether or not it is linked to terms;
            ' when unlinked, the label and tooltip overrides present it as a plain session count.
            Case "Term1Sessions"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            ' Term N appears only for linked tuition items when the configured number of terms is
            ' at least N. For example, with NoOfTerms 3, Terms 2 and 3 are Notspecified and Terms
            ' 4 to 6 are hidden.
            Case "Term2Sessions"
                If LinkedToTerms AndAlso ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    If XperiosViewModel.CurrentConfiguration.NoOfTerms > 1 Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    End If
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "Term3Sessions"
                If LinkedToTerms AndAlso ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    If XperiosViewModel.CurrentConfiguration.NoOfTerms > 2 Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    End If
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "Term4Sessions"
                If LinkedToTerms AndAlso ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    If XperiosViewModel.CurrentConfiguration.NoOfTerms > 3 Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    End If
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "Term5Sessions"
                If LinkedToTerms AndAlso ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    If XperiosViewModel.CurrentConfiguration.NoOfTerms > 4 Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    End If
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "Term6Sessions"
                If LinkedToTerms AndAlso ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    If XperiosViewModel.CurrentConfiguration.NoOfTerms > 5 Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    End If
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            ' Purchase notes are offered only to tuition and equipment items.
            Case "PurchaseNotes"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition OrElse ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

#End Region

#Region "User Code Get Label Label Dsc"

    ''' <summary>
    ''' Returns True after setting FormattedValue when this class supplies the label; the False
    ''' branches here leave FormattedValue unassigned.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "ActivityRate1"
                ' When the parent collection is not assignable, the first rate takes the generic
                ' "Activity Rate" label.
                If ParentCollection.Assignable = False Then
                    FormattedValue = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
                    Return True
                End If
                Return False

            Case "Term1Sessions"
                If LinkedToTerms = False Then
                    FormattedValue = XperiosLanguage.GetLanguageString("Sessions", "Sessions")
                    Return True
                End If
                Return False

            ' For tuition items the frequency-unit pair is relabelled as a minimum duration and a
            ' duration increment, matching the visibility rule that always shows them for tuition.
            Case "MinimumFrequencyUnit"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    FormattedValue = XperiosLanguage.GetLanguageString("MinDuration", "Min Duration")
                    Return True
                Else
                    Return False
                End If

            Case "MaximumFrequencyUnit"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    FormattedValue = XperiosLanguage.GetLanguageString("DurationIncrement", "Duration Increment")
                    Return True
                Else
                    Return False
                End If

            Case Else
                Return MyBase.UserGetLabelDsc(PropertyName, FormattedValue)
        End Select
    End Function

#End Region

#Region "User Code Get Tooltip"

    ''' <summary>
    ''' Each text comes from the language lookup by key, with the second argument as fallback text.
    ''' The tuition and unlinked cases mirror the label overrides so that label and tooltip agree.
    ''' </summary>
    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String
        Select Case PropertyName
            Case "Term1Sessions"
                If LinkedToTerms = False Then
                    Return XperiosLanguage.GetLanguageString("NoOfSessions", "No of Sessions")
                End If
                ' Linked items get the term-specific tooltip; unlinked items return earlier with
                ' the plain session-count text.
                Return XperiosLanguage.GetLanguageString("Term1Sessions_ToolTip", "Enter Term 1Sessions")

            Case "MinimumFrequencyUnit"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    Return XperiosLanguage.GetLanguageString("MinDuration", "Min Duration")
                End If
                Return XperiosLanguage.GetLanguageString("MinimumFrequencyUnit_ToolTip", "Minimum number of Frequency Units to Request")

            Case "MaximumFrequencyUnit"
                If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition Then
                    Return XperiosLanguage.GetLanguageString("DurationIncrement", "Duration Increment")
                End If
                Return XperiosLanguage.GetLanguageString("MaximumFrequencyUnit_ToolTip", "Maximum number of Frequency Units to Request")

            Case Else
                Return MyBase.UserDefinedToolTip(PropertyName)
        End Select
    End Function

#End Region

End Class
