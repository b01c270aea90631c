' Exposes the columns of one tuition invite record to a bound user interface, so that each column
' gets a value property and companion _Label, _Visible and _ToolTip properties, plus _IsChecked
' and _Formatted on some columns. Every value getter tries its sources in a fixed order: the
' design-mode branch, then the typed ItemModel, then the LKTuitionInviteViewModel read by column
' name, and finally a default. Every value setter writes only when ItemModel is present. It passes
' the new value through ChangePropertyValue and raises change notifications only when that call
' reports a change. It always marks the item, the parent collection when Attached, and the view
' model as modified, then reports the old value to PropertyModified. Labels, tooltips and
' visibility first consult per-user settings through the base class and fall back to language
' strings or view-mode rules.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Lists typed by the LK view model classes, one list per related table type. The code in this
    ''' class neither reads nor assigns them.
    ''' </summary>
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Private m_RemissionLK As List(Of LKRemissionViewModel)
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Private m_SubsidyLK As List(Of LKSubsidyViewModel)
    ''' <summary>
    ''' Single LK view model fields whose names pair a column with a lookup type, such as
    ''' ActivityPlanYear_ActivityPlanYearLK. The setters below raise change notifications under
    ''' those paired names, so bindings to the selected lookup item refresh whenever the underlying
    ''' key column changes.
    ''' </summary>
    Private m_ActivityPlanYear_ActivityPlanYearLK As LKActivityPlanYearViewModel
    Private m_TuitionActivityRate_ActivityRateLK As LKActivityRateViewModel
    Private m_HireActivityRate_ActivityRateLK As LKActivityRateViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_PupilID_PupilLK As LKPupilViewModel
    Private m_TuitionRemission_RemissionLK As LKRemissionViewModel
    Private m_HireRemission_RemissionLK As LKRemissionViewModel
    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
    Private m_Subject_SubjectLK As LKSubjectViewModel
    Private m_TuitionSubsidy_SubsidyLK As LKSubsidyViewModel
    Private m_HireSubsidy_SubsidyLK As LKSubsidyViewModel
    Private m_TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel

#Region "Properties"

#Region "Activity Plan Year"

    ''' <summary>
    ''' Non-nullable Guid key column, so unlike Debtor or HireActivityRate it has no _IsChecked
    ''' companion and can never read as absent.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "ActivityPlanYear")>
    Public Property ActivityPlanYear As Guid
        Get
            Dim lTempValue As Guid
            ' Design mode is checked first so that a designer surface gets a fixed Guid without
            ' touching ItemModel or the lookup view model, neither of which may exist at design
            ' time.
            If Bootstrapper.IsDesignMode Then
                lTempValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' A loaded model always wins over the LK view model, even when both are set.
                lTempValue = Me.ItemModel.ActivityPlanYear
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                ' Used when only a lookup row is bound. The value is fetched by its column name,
                ' so the string must match the column name exactly.
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of Guid)("ActivityPlanYear")
            Else
                ' Guid is a value type here, so Nothing turns into the type's default value rather
                ' than an absent value.
                lTempValue = Nothing
            End If
            Return lTempValue
        End Get
        Set(ByVal value As Guid)
            ' Without an ItemModel the assignment is silently dropped, so a view bound only to
            ' LKTuitionInviteViewModel is effectively read-only.
            If Me.ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue runs, because afterwards
                ' the model already holds the new value and PropertyModified needs the old one.
                Dim lTempOldValue As Guid = Me.ItemModel.ActivityPlanYear
                ' The Boolean result gates only the notifications. The modified flags below are
                ' set even when the same value is assigned again.
                If Me.ChangePropertyValue(Me.ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                    RaisePropertyChanged("ActivityPlanYear")
                    ' Notifies the paired lookup property so a bound selector re-reads its
                    ' selected item. No _Visible notification is raised because
                    ' ActivityPlanYear_Visible does not depend on the value.
                    RaisePropertyChanged("ActivityPlanYear_ActivityPlanYearLK")
                End If
                ' Runs on every assignment, including one that did not change the value, so the
                ' model is always flagged for saving after a set.
                Me.ItemModel.MarkAsModified()
                ' Only an attached item has a ParentCollection to flag. Skipping the check on a
                ' detached item would touch a collection that is not there.
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The trailing True is passed on every column in the same way. The column name
                ' string must match the property name for listeners keyed on names.
                Me.PropertyModified("ActivityPlanYear", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'ActivityPlanYear' database column description
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            ' UserGetLabelDsc fills lTempStr through its second argument and returns False when no
            ' per-user label exists. Only in that case is the language lookup used, with "Activity
            ' Plan Year" as its fallback text.
            Dim lTempStr As String = ""
            If UserGetLabelDsc("ActivityPlanYear", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Get the 'ActivityPlanYear' database column visibility
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            ' Starts as False, so a visibility result outside the three cases below hides the
            ' field.
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        ' ViewMode is switched on but only Case Else exists, so without a user
                        ' rule this column shows in every view mode.
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            ' A per-user tooltip is used when present. The = "" test in VB is also True for
            ' Nothing, so a missing tooltip and an empty one both fall through to the language
            ' string.
            Dim lTempStr As String = UserDefinedToolTip("ActivityPlanYear")
            If lTempStr = "" Then lTempStr = XperiosLanguage.GetLanguageString("ActivityPlanYear_ToolTip", "Enter Activity Plan Year")
            Return lTempStr
        End Get
    End Property

#End Region

#Region "Debtor"

    ''' <summary>
    ''' Nullable key, so no debtor is a valid state and is stored as Nothing in the model.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "Debtor")>
    Public Property Debtor As Guid?
        Get
            Dim lTempValue As Guid?
            If Bootstrapper.IsDesignMode Then
                lTempValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Copies the model value only when it has one, so an empty model value comes back
                ' as Nothing.
                If Me.ItemModel.Debtor.HasValue Then
                    lTempValue = Me.ItemModel.Debtor
                Else
                    lTempValue = Nothing
                End If
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                ' GetValue is asked for Guid? so an absent lookup value can come back as Nothing
                ' instead of a Guid.
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of Guid?)("Debtor")
            Else
                lTempValue = Nothing
            End If
            Return lTempValue
        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim lTempOldValue As Guid? = Me.ItemModel.Debtor
                If Me.ChangePropertyValue(Me.ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    ' Debtor_Visible depends on HasValue in view mode, so it must be re-evaluated
                    ' whenever the key changes between set and Nothing.
                    RaisePropertyChanged("Debtor_Visible")
                    RaisePropertyChanged("Debtor_DebtorLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Debtor", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'Debtor' database column description
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim lTempStr As String = ""
            If UserGetLabelDsc("Debtor", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Checkbox wrapper over Debtor being set. Unchecking clears the key through the Debtor setter.
    ''' Checking does not choose a debtor, so the getter keeps returning False until a Debtor value
    ''' is assigned.
    ''' </summary>
    Property Debtor_IsChecked As Boolean
        Set(ByVal value As Boolean)
            ' Records whether a debtor was present before the change, and this is reported as the
            ' old value to PropertyModified.
            Dim lTempOldValue As Boolean = Me.Debtor.HasValue
            If value = False Then
                ' Goes through the Debtor property rather than the model, so the modified flags
                ' and the Debtor notifications in that setter run too.
                Me.Debtor = Nothing
            End If
            ' Raised for both directions, so a check that left Debtor empty still makes the bound
            ' checkbox re-read False and snap back.
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")

            ' Reported under its own name, separate from the Debtor change already reported by the
            ' Debtor setter when the box is cleared.
            Me.PropertyModified(NameOf(Debtor_IsChecked), lTempOldValue, True)
        End Set

        Get
            ' Derived entirely from Debtor, so the checkbox has no state of its own.
            Return Me.Debtor.HasValue
        End Get
    End Property

    ''' <summary>
    ''' Get the 'Debtor' database column visibility
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        Case WindowViewModeEnum.VIEWMODE_VIEW
                            ' In read-only view mode an unset debtor is hidden instead of shown
                            ' empty. For example, with Debtor Nothing and ViewMode VIEWMODE_VIEW
                            ' this returns False, while in any other mode it returns True.
                            If Debtor.HasValue = False Then
                                lTempFlag = False
                            Else
                                lTempFlag = True
                            End If
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim lTempStr As String = UserDefinedToolTip("Debtor")
            If lTempStr = "" Then lTempStr = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return lTempStr
        End Get
    End Property

#End Region

#Region "Debtor Email"

    ''' <summary>
    ''' MaxLength is declared only on the attribute. The setter below neither trims nor checks the
    ''' length of the string.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "DebtorEmail", MaxLength:=100)>
    Public Property DebtorEmail As String
        Get
            Dim lTempValue As String
            If Bootstrapper.IsDesignMode Then
                lTempValue = "(DebtorEmail Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                lTempValue = Me.ItemModel.DebtorEmail
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of String)("DebtorEmail")
            Else
                lTempValue = Nothing
            End If
            Return lTempValue
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely, with no model change and no flags set. To
            ' blank the column, assign "" instead.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim lTempOldValue As String = Me.ItemModel.DebtorEmail
                ' No _Visible notification is raised here, even though the view-mode visibility
                ' below depends on whether the text is empty.
                If Me.ChangePropertyValue(Me.ItemModel.DebtorEmail, value, "DebtorEmail") Then
                    RaisePropertyChanged("DebtorEmail")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DebtorEmail", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'DebtorEmail' database column description
    ''' </summary>
    Public ReadOnly Property DebtorEmail_Label As String
        Get
            Dim lTempStr As String = ""
            If UserGetLabelDsc("DebtorEmail", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Get the 'DebtorEmail' database column visibility
    ''' </summary>
    Public ReadOnly Property DebtorEmail_Visible As Boolean
        Get
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        Case WindowViewModeEnum.VIEWMODE_VIEW
                            ' VB string comparison treats Nothing as equal to "", so a Nothing or
                            ' an empty email both hide the field in view mode.
                            If Me.DebtorEmail = "" Then
                                lTempFlag = False
                            Else
                                lTempFlag = True
                            End If
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

    Public ReadOnly Property DebtorEmail_ToolTip As String
        Get
            Dim lTempStr As String = UserDefinedToolTip("DebtorEmail")
            If lTempStr = "" Then lTempStr = XperiosLanguage.GetLanguageString("DebtorEmail_ToolTip", "Enter Debtor Email")
            Return lTempStr
        End Get
    End Property

#End Region

#Region "Debtor First Name"

    ''' <summary>
    ''' Same read order and write rules as DebtorEmail, with a declared maximum of 30 characters.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName As String
        Get
            Dim lTempValue As String
            If Bootstrapper.IsDesignMode Then
                lTempValue = "(DebtorFirstName Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                lTempValue = Me.ItemModel.DebtorFirstName
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of String)("DebtorFirstName")
            Else
                lTempValue = Nothing
            End If
            Return lTempValue
        End Get
        Set(ByVal value As String)
            ' A Nothing value leaves the model and all modified flags untouched.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim lTempOldValue As String = Me.ItemModel.DebtorFirstName
                If Me.ChangePropertyValue(Me.ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
                    RaisePropertyChanged("DebtorFirstName")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DebtorFirstName", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'DebtorFirstName' database column description
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim lTempStr As String = ""
            If UserGetLabelDsc("DebtorFirstName", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Get the 'DebtorFirstName' database column visibility
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        Case WindowViewModeEnum.VIEWMODE_VIEW
                            ' Hidden in view mode when the name is Nothing or "", and shown in
                            ' every other mode.
                            If Me.DebtorFirstName = "" Then
                                lTempFlag = False
                            Else
                                lTempFlag = True
                            End If
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            Dim lTempStr As String = UserDefinedToolTip("DebtorFirstName")
            If lTempStr = "" Then lTempStr = XperiosLanguage.GetLanguageString("DebtorFirstName_ToolTip", "Enter Debtor First Name")
            Return lTempStr
        End Get
    End Property

#End Region

#Region "Debtor Last Name"

    ''' <summary>
    ''' Follows the same pattern as DebtorFirstName, with its own column name used for the model,
    ''' the lookup and the settings keys.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName As String
        Get
            Dim lTempValue As String
            If Bootstrapper.IsDesignMode Then
                lTempValue = "(DebtorLastName Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                lTempValue = Me.ItemModel.DebtorLastName
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of String)("DebtorLastName")
            Else
                lTempValue = Nothing
            End If
            Return lTempValue
        End Get
        Set(ByVal value As String)
            ' Ignores Nothing in the same way as the other string columns.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim lTempOldValue As String = Me.ItemModel.DebtorLastName
                If Me.ChangePropertyValue(Me.ItemModel.DebtorLastName, value, "DebtorLastName") Then
                    RaisePropertyChanged("DebtorLastName")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DebtorLastName", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'DebtorLastName' database column description
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim lTempStr As String = ""
            If UserGetLabelDsc("DebtorLastName", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Get the 'DebtorLastName' database column visibility
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        Case WindowViewModeEnum.VIEWMODE_VIEW
                            ' For example, with DebtorLastName "" and ViewMode VIEWMODE_VIEW the
                            ' result is False, while "Smith" in the same mode gives True.
                            If Me.DebtorLastName = "" Then
                                lTempFlag = False
                            Else
                                lTempFlag = True
                            End If
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            Dim lTempStr As String = UserDefinedToolTip("DebtorLastName")
            If lTempStr = "" Then lTempStr = XperiosLanguage.GetLanguageString("DebtorLastName_ToolTip", "Enter Debtor Last Name")
            Return lTempStr
        End Get
    End Property

#End Region

#Region "Debtor Title"

    ''' <summary>
    ''' Shortest declared MaxLength of the debtor text columns, at 10 characters, and again not
    ''' enforced by the setter.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "DebtorTitle", MaxLength:=10)>
    Public Property DebtorTitle As String
        Get
            Dim lTempValue As String
            If Bootstrapper.IsDesignMode Then
                lTempValue = "(DebtorTitle Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                lTempValue = Me.ItemModel.DebtorTitle
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of String)("DebtorTitle")
            Else
                lTempValue = Nothing
            End If
            Return lTempValue
        End Get
        Set(ByVal value As String)
            ' A Nothing value is dropped before the old value is read.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim lTempOldValue As String = Me.ItemModel.DebtorTitle
                If Me.ChangePropertyValue(Me.ItemModel.DebtorTitle, value, "DebtorTitle") Then
                    RaisePropertyChanged("DebtorTitle")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DebtorTitle", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'DebtorTitle' database column description
    ''' </summary>
    Public ReadOnly Property DebtorTitle_Label As String
        Get
            Dim lTempStr As String = ""
            If UserGetLabelDsc("DebtorTitle", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Get the 'DebtorTitle' database column visibility
    ''' </summary>
    Public ReadOnly Property DebtorTitle_Visible As Boolean
        Get
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("DebtorTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        Case WindowViewModeEnum.VIEWMODE_VIEW
                            ' The same empty-text hiding rule applies, and it only takes effect in
                            ' VIEWMODE_VIEW when the user has no visibility rule for the column.
                            If Me.DebtorTitle = "" Then
                                lTempFlag = False
                            Else
                                lTempFlag = True
                            End If
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

    Public ReadOnly Property DebtorTitle_ToolTip As String
        Get
            Dim lTempStr As String = UserDefinedToolTip("DebtorTitle")
            If lTempStr = "" Then lTempStr = XperiosLanguage.GetLanguageString("DebtorTitle_ToolTip", "Enter Debtor Title")
            Return lTempStr
        End Get
    End Property

#End Region

#Region "Hire Activity Rate"

    ''' <summary>
    ''' Optional activity rate key for hire. Its presence drives both HireActivityRate_IsChecked and
    ''' view-mode visibility.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "HireActivityRate")>
    Public Property HireActivityRate As Guid?
        Get
            Dim lTempValue As Guid?
            If Bootstrapper.IsDesignMode Then
                lTempValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.HireActivityRate.HasValue Then
                    lTempValue = Me.ItemModel.HireActivityRate
                Else
                    lTempValue = Nothing
                End If
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                ' GetValue is asked for Guid? so the lookup can report that no hire rate is set.
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of Guid?)("HireActivityRate")
            Else
                lTempValue = Nothing
            End If
            Return lTempValue
        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim lTempOldValue As Guid? = Me.ItemModel.HireActivityRate
                If Me.ChangePropertyValue(Me.ItemModel.HireActivityRate, value, "HireActivityRate") Then
                    RaisePropertyChanged("HireActivityRate")
                    ' Raised alongside the value because HireActivityRate_Visible reads HasValue
                    ' in view mode.
                    RaisePropertyChanged("HireActivityRate_Visible")
                    ' Makes the bound rate selector re-read its selection after the key changes.
                    RaisePropertyChanged("HireActivityRate_ActivityRateLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("HireActivityRate", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'HireActivityRate' database column description
    ''' </summary>
    Public ReadOnly Property HireActivityRate_Label As String
        Get
            Dim lTempStr As String = ""
            If UserGetLabelDsc("HireActivityRate", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("HireActivityRate", "Hire Activity Rate")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Unlike Debtor_IsChecked, checking this box tries to choose a rate, so a check produces a
    ''' real key whenever at least one rate is available.
    ''' </summary>
    Property HireActivityRate_IsChecked As Boolean
        Set(ByVal value As Boolean)
            ' Old state is taken from the key before any change, and it is passed to
            ' PropertyModified at the end.
            Dim lTempOldValue As Boolean = Me.HireActivityRate.HasValue
            If value = False Then
                Me.HireActivityRate = Nothing
            Else
                ' Treats a Nothing list and an empty list the same way, and only warns the user.
                ' The key stays empty, so the getter returns False and the checkbox reverts on the
                ' notification below.
                If Me.AvailableActivityRateLK Is Nothing OrElse Me.AvailableActivityRateLK.Count = 0 Then
                    ' The caption is built from the current label, so it follows any per-user
                    ' label override.
                    DisplayMessage("Select " & Me.HireActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ' Defaults to the first available rate. For example, with three rates listed,
                    ' item 0 is selected, and setting that lookup property is expected to feed the
                    ' HireActivityRate key.
                    Me.HireActivityRate_ActivityRateLK = Me.AvailableActivityRateLK(0)
                    ' Raised explicitly so the selector shows the default rate immediately.
                    Me.RaisePropertyChanged("HireActivityRate_ActivityRateLK")
                End If
            End If
            RaisePropertyChanged("HireActivityRate_IsChecked")
            RaisePropertyChanged("HireActivityRate_Visible")

            ' Reported under the checkbox name whether or not the key actually changed, including
            ' when no rate was found.
            Me.PropertyModified(NameOf(HireActivityRate_IsChecked), lTempOldValue, True)
        End Set

        Get
            ' Reads the key, so after the failed check path above it returns False again.
            Return Me.HireActivityRate.HasValue
        End Get
    End Property

    ''' <summary>
    ''' Get the 'HireActivityRate' database column visibility
    ''' </summary>
    Public ReadOnly Property HireActivityRate_Visible As Boolean
        Get
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("HireActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        Case WindowViewModeEnum.VIEWMODE_VIEW
                            ' In view mode an unset hire rate is hidden. For example, Nothing
                            ' gives False and any Guid gives True.
                            If Me.HireActivityRate.HasValue = False Then
                                lTempFlag = False
                            Else
                                lTempFlag = True
                            End If
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

    Public ReadOnly Property HireActivityRate_ToolTip As String
        Get
            Dim lTempStr As String = UserDefinedToolTip("HireActivityRate")
            If lTempStr = "" Then lTempStr = XperiosLanguage.GetLanguageString("HireActivityRate_ToolTip", "Enter Hire Activity Rate")
            Return lTempStr
        End Get
    End Property

#End Region

#Region "Hire Available"

    ''' <summary>
    ''' Plain Boolean column, so it has no unset state and no _IsChecked companion.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "HireAvailable")>
    Public Property HireAvailable As Boolean
        Get
            Dim lTempValue As Boolean
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns False without reading any model.
                lTempValue = False
            ElseIf Me.ItemModel IsNot Nothing Then
                lTempValue = Me.ItemModel.HireAvailable
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of Boolean)("HireAvailable")
            Else
                ' With neither source present, False is returned rather than Nothing.
                lTempValue = False
            End If
            Return lTempValue
        End Get
        Set(ByVal value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim lTempOldValue As Boolean = Me.ItemModel.HireAvailable
                If Me.ChangePropertyValue(Me.ItemModel.HireAvailable, value, "HireAvailable") Then
                    RaisePropertyChanged("HireAvailable")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("HireAvailable", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'HireAvailable' database column description
    ''' </summary>
    Public ReadOnly Property HireAvailable_Label As String
        Get
            Dim lTempStr As String = ""
            If UserGetLabelDsc("HireAvailable", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Get the 'HireAvailable' database column visibility
    ''' </summary>
    Public ReadOnly Property HireAvailable_Visible As Boolean
        Get
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        ' As with ActivityPlanYear, the absence of view-mode cases means a Boolean
                        ' column is always shown unless the user rule hides it.
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

    Public ReadOnly Property HireAvailable_ToolTip As String
        Get
            Dim lTempStr As String = UserDefinedToolTip("HireAvailable")
            If lTempStr = "" Then lTempStr = XperiosLanguage.GetLanguageString("HireAvailable_ToolTip", "Enter Hire Available")
            Return lTempStr
        End Get
    End Property

#End Region

#Region "Hire Discount"

    ''' <summary>
    ''' Get the 'HireDiscount' database column (formatted) value....
    ''' 'Hire Discount' is a 'Discount Amount'
    ''' </summary>
    Public ReadOnly Property HireDiscount_Formatted As String
        Get
            ' UserGetFormattedValue supplies a per-user format through lTempStr. When it returns
            ' False the method returns early with a currency string instead.
            Dim lTempStr As String = ""
            If UserGetFormattedValue("HireDiscount", lTempStr) = False Then
                ' "{0:c}" formats with the current culture's currency pattern. For example, 12.5
                ' becomes "$12.50" under en-US and "€12.50" or similar under other cultures.
                Return String.Format("{0:c}", Me.HireDiscount)
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount column whose display text comes from HireDiscount_Formatted.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "HireDiscount")>
    Public Property HireDiscount As Decimal
        Get
            Dim lTempValue As Decimal
            If Bootstrapper.IsDesignMode Then
                lTempValue = 1D
            ElseIf Me.ItemModel IsNot Nothing Then
                lTempValue = Me.ItemModel.HireDiscount
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of Decimal)("HireDiscount")
            Else
                ' With neither the model nor the lookup present, the amount reads as 0D, which the
                ' view-mode visibility below treats as hidden.
                lTempValue = 0D
            End If
            Return lTempValue
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim lTempOldValue As Decimal = Me.ItemModel.HireDiscount
                If Me.ChangePropertyValue(Me.ItemModel.HireDiscount, value, "HireDiscount") Then
                    RaisePropertyChanged("HireDiscount")
                    ' HireDiscount_Formatted is derived from this value, so it is notified
                    ' together with the value whenever it changes.
                    RaisePropertyChanged("HireDiscount_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("HireDiscount", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'HireDiscount' database column description
    ''' </summary>
    Public ReadOnly Property HireDiscount_Label As String
        Get
            Dim lTempStr As String = ""
            If UserGetLabelDsc("HireDiscount", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("HireDiscount", "Hire Discount")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Get the 'HireDiscount' database column visibility
    ''' </summary>
    Public ReadOnly Property HireDiscount_Visible As Boolean
        Get
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("HireDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        Case WindowViewModeEnum.VIEWMODE_VIEW
                            ' Zero counts as empty here. For example, a discount of 0 is hidden in
                            ' view mode, while 0.01 or a negative amount is shown.
                            If Me.HireDiscount = 0 Then
                                lTempFlag = False
                            Else
                                lTempFlag = True
                            End If
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

    Public ReadOnly Property HireDiscount_ToolTip As String
        Get
            Dim lTempStr As String = UserDefinedToolTip("HireDiscount")
            If lTempStr = "" Then lTempStr = XperiosLanguage.GetLanguageString("HireDiscount_ToolTip", "Enter Hire Discount")
            Return lTempStr
        End Get
    End Property

#End Region

#Region "Hire Discount Description"

    ''' <summary>
    ''' Longest text column in the class, with a declared maximum of 255 characters that the setter
    ''' does not check.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "HireDiscountDsc", MaxLength:=255)>
    Public Property HireDiscountDsc As String
        Get
            Dim lTempValue As String
            If Bootstrapper.IsDesignMode Then
                lTempValue = "(HireDiscountDsc Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                lTempValue = Me.ItemModel.HireDiscountDsc
            ElseIf Me.LKTuitionInviteViewModel IsNot Nothing Then
                lTempValue = Me.LKTuitionInviteViewModel.GetValue(Of String)("HireDiscountDsc")
            Else
                lTempValue = Nothing
            End If
            Return lTempValue
        End Get
        Set(ByVal value As String)
            ' As with the other strings, a Nothing value is discarded without marking anything as
            ' modified.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim lTempOldValue As String = Me.ItemModel.HireDiscountDsc
                If Me.ChangePropertyValue(Me.ItemModel.HireDiscountDsc, value, "HireDiscountDsc") Then
                    RaisePropertyChanged("HireDiscountDsc")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("HireDiscountDsc", lTempOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the 'HireDiscountDsc' database column description
    ''' </summary>
    Public ReadOnly Property HireDiscountDsc_Label As String
        Get
            Dim lTempStr As String = ""
            If UserGetLabelDsc("HireDiscountDsc", lTempStr) = False Then
                lTempStr = XperiosLanguage.GetLanguageString("HireDiscountDsc", "Hire Discount Description")
            End If
            Return lTempStr
        End Get
    End Property

    ''' <summary>
    ''' Get the 'HireDiscountDsc' database column visibility
    ''' </summary>
    Public ReadOnly Property HireDiscountDsc_Visible As Boolean
        Get
            Dim lTempFlag As Boolean = False

            'Test if user has set a definition - defined by user 'Field Visibility Code' (user_field_visibility)
            Select Case UserCodeCheckVisibility("HireDiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Force Hide
                    lTempFlag = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Force Show
                    lTempFlag = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use Default 'Nicefy' logic
                    Select Case ViewMode
                        Case WindowViewModeEnum.VIEWMODE_VIEW
                            ' Hidden in view mode when the description is Nothing or "". This
                            ' region defines no tooltip property.
                            If Me.HireDiscountDsc = "" Then
                                lTempFlag = False
                            Else
                                lTempFlag = True
                            End If
                        Case Else
                            lTempFlag = True
                    End Select
            End Select

            Return lTempFlag
        End Get
    End Property

#End Region

#End Region

#Region "Parent Properties"

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. The setters only touch it when Attached
    ''' is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TuitionInviteViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase. Every getter prefers it, and every setter requires it to
    ''' be non-Nothing before writing.
    ''' </summary>
    Public Property ItemModel As TuitionInviteModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As TuitionInviteModel)
            ' Replacing the model does not raise any property notifications here, so bound values
            ' refresh only if the base class handles this itself.
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

End Class
