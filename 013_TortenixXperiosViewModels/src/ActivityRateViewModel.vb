' Exposes the fields of one activity-rate record to a record-card screen as bindable properties.
' Each field is read from ItemModel when one is loaded, otherwise from the LKActivityRateViewModel
' lookup row by column name, and returns a fixed sample value in design mode. Setters write only
' into ItemModel, raise change notifications when ChangePropertyValue reports a change, and then
' call PropertyModified with the value from before the write. Each field also has computed _Label,
' _Visible, _ToolTip and, for coded fields, _Formatted properties. These first ask the
' user-customisation hooks inherited from RecordCardBaseViewModel and use the built-in language
' strings or code tables only when no customisation applies.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Partial Public Class ActivityRateViewModel
    Inherits RecordCardBaseViewModel(Of ActivityRateModel)

    ''' <summary>
    ''' Per-instance state: two child view-model collections, a reference to another
    ''' ActivityRateViewModel, two lookup lists and four Boolean flags. The reference fields start
    ''' as Nothing and the flags as False until something assigns them.
    ''' </summary>
    Private _ActivityRateChargeViewModelCollection As ActivityRateChargeViewModelCollection
    Private _ActivityRateLanguageViewModelCollection As ActivityRateLanguageViewModelCollection
    Private _ParentExtractViewModel As ActivityRateViewModel
    Private _AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private _LanguageLK As List(Of LKLanguageViewModel)
    ''' <summary>
    ''' The four flags below are plain Booleans, so each reads False until set.
    ''' </summary>
    Private m_OverrideTranslation As Boolean
    Private m_HasSyncRun As Boolean
    Private m_HasActivityRateChanged As Boolean
    Private m_activityrateLanguageVisible As Boolean

#Region "Constructor"
#End Region

#Region "Property Changed Overrides"

#End Region

#Region "Public Properties"

#Region "Property - ActivityPlanType - Char(1) NOT NULL"

    ''' <summary>
    ''' The getter checks sources in a fixed order: design mode first, then the loaded ItemModel,
    ''' then the lookup row. In design mode it returns "C", which _Formatted maps to "Classroom
    ''' Lesson", so the designer shows a real option. The lookup path reads the column named
    ''' "ActivityPlanType". With no model and no lookup it returns Nothing.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)> Public Property ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanType
            ElseIf LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of System.String)("ActivityPlanType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped, so the NOT NULL Char(1) value already in the model is
            ' kept. Without an ItemModel the setter does nothing, because the lookup row has no
            ' write path here.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            ' The previous value is captured before ChangePropertyValue runs, because
            ' PropertyModified needs the pre-change value and the model holds the new one
            ' afterwards.
            Dim orig As String = ItemModel.ActivityPlanType
            ' Only a reported change raises notifications. _Formatted is raised as well because
            ' its text is derived from this code, so a bound display label would otherwise go
            ' stale.
            If ChangePropertyValue(Of String)(ItemModel.ActivityPlanType, value, "ActivityPlanType") Then

                RaisePropertyChanged("ActivityPlanType")
                RaisePropertyChanged("ActivityPlanType_Formatted")
            End If

            ' PropertyModified is called whether or not ChangePropertyValue reported a change,
            ' always with the original value and True.
            PropertyModified(Of String)("ActivityPlanType", orig, True)

        End Set
    End Property

    ''' <summary>
    ''' The label comes from the user-customisation hook when it returns True. Otherwise it comes
    ''' from the language table keyed by the property name, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Label As String
        Get
            Dim strVal As String = ""


            ' The True branch is empty on purpose: strVal is passed into UserGetLabelDsc, and
            ' whatever it holds after the call is what gets returned.
            If UserGetLabelDsc("ActivityPlanType", strVal) = True Then
            Else
                strVal = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' The visibility decision has three levels: an explicit Hide or Show from the user hook wins.
    ''' Notspecified falls back to the view mode. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In read-only View mode an empty code is hidden, to avoid showing a blank
                    ' row. In every other mode the field is always shown so it can be filled in.
                    Select Case ViewMode
                        Case eViewMode.View
                            ' VB string equality treats Nothing as equal to "", so a record with
                            ' no value (Nothing from the getter) is also hidden here. For example,
                            ' View mode with no ItemModel and no lookup row returns False.
                            If ActivityPlanType = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Option-level visibility for one choice of the plan-type list. It only consults the user
    ''' hook, and Notspecified shows the option regardless of ViewMode or the current value.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_ClassroomLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other option flags: only an explicit Hide, or an unexpected enum value,
    ''' removes this choice.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_FirstPeriod")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_GroupLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_IndividualLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_Misc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Notspecified rule as the other plan-type options, keyed
    ''' "ActivityPlanType_SharedLesson".
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_SharedLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_Undefined")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins when it is non-empty. An empty or Nothing result (both equal ""
    ''' in VB) falls back to the language entry "ActivityPlanType_ToolTip".
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ActivityPlanType")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("ActivityPlanType_ToolTip", "Enter Activity Plan Type")
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' A user format, when the hook returns True, replaces the built-in code table entirely.
    ''' Otherwise the one-letter code is translated to fixed English text.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Formatted As String
        Get
            Dim vformat As String = ""
            If UserGetFormattedValue("ActivityPlanType", vformat) = True Then
                Return vformat
            End If

            ' A missing value gives an empty string, not Nothing, so bound text never receives
            ' null.
            If ActivityPlanType Is Nothing Then
                Return ""
            Else
                ' A code outside the table yields "". For example, "C" gives "Classroom Lesson",
                ' while "X" gives "".
                Select Case ActivityPlanType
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
            End If
        End Get
    End Property

#End Region
#Region "Property - ActivityRate - Char(38) NOT NULL"

    ''' <summary>
    ''' The lookup path reads the "ID" column rather than a column named after the property, unlike
    ''' the other fields here. Returning Nothing from a Guid property yields the Guid type's default
    ''' value.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRate")> Public Property ActivityRate As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRate
            ElseIf LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of System.Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' There is no Nothing check because Guid is a value type; only a missing ItemModel
            ' stops the write.
            If ItemModel Is Nothing Then Return

            Dim orig As System.Guid = ItemModel.ActivityRate
            ' No _Formatted companion exists for this field, so only the raw property is re-raised
            ' on change.
            If ChangePropertyValue(Of System.Guid)(ItemModel.ActivityRate, value, "ActivityRate") Then

                RaisePropertyChanged("ActivityRate")
            End If

            ' As with the other setters, this is reported with the captured original even when no
            ' change was detected.
            PropertyModified(Of System.Guid)("ActivityRate", orig, True)

        End Set
    End Property

    ''' <summary>
    ''' Label lookup follows the same hook-then-language-table order as the other fields, keyed
    ''' "ActivityRate".
    ''' </summary>
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim strVal As String = ""


            If UserGetLabelDsc("ActivityRate", strVal) = True Then
            Else
                strVal = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If

            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' Unlike the string fields, Notspecified shows this field in every view mode, because a Guid
    ''' has no empty-string case to test. Both ViewMode branches return True.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case eViewMode.View
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Tooltip fallback key is "ActivityRate_ToolTip", used only when the user hook yields an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ActivityRate")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return tooltip
        End Get
    End Property

#End Region
#Region "Property - ActivityRateChargeBasis - Char(1) NOT NULL"

    ''' <summary>
    ''' Design mode returns "H", which _Formatted renders as "Charge per Hour". Runtime reads go to
    ''' ItemModel first, then the "ActivityRateChargeBasis" lookup column.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)> Public Property ActivityRateChargeBasis As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "H"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRateChargeBasis
            ElseIf LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of System.String)("ActivityRateChargeBasis")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored and a missing ItemModel aborts, so this Char(1) NOT NULL column
            ' is never cleared through this setter.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim orig As String = ItemModel.ActivityRateChargeBasis
            ' The formatted text is re-raised alongside the raw code because it is computed from
            ' it.
            If ChangePropertyValue(Of String)(ItemModel.ActivityRateChargeBasis, value, "ActivityRateChargeBasis") Then

                RaisePropertyChanged("ActivityRateChargeBasis")
                RaisePropertyChanged("ActivityRateChargeBasis_Formatted")
            End If

            ' Called after any change notifications, with the value captured before the write.
            PropertyModified(Of String)("ActivityRateChargeBasis", orig, True)

        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook when it succeeds, else the language entry
    ''' "ActivityRateChargeBasis".
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_Label As String
        Get
            Dim strVal As String = ""


            If UserGetLabelDsc("ActivityRateChargeBasis", strVal) = True Then
            Else
                strVal = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' Same rule as ActivityPlanType_Visible: Hide and Show are final. Notspecified hides an empty
    ''' (or Nothing) value only in View mode.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case eViewMode.View
                            If ActivityRateChargeBasis = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Option-level flag for one charge-basis choice. Only the user hook can hide it; Notspecified
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_HourlyRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule, keyed "ActivityRateChargeBasis_Monthly".
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_Monthly")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_Provision")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule, keyed "ActivityRateChargeBasis_SessionRate".
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_SessionRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_TermRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule, keyed "ActivityRateChargeBasis_YearRate".
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_YearRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language entry "ActivityRateChargeBasis_ToolTip" when no user tooltip text
    ''' is returned.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ActivityRateChargeBasis")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis_ToolTip", "The basis of the charge")
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' A user format overrides the table. Otherwise, for example, "S" gives "Charge per Session",
    ''' "Y" gives "Charge per Year/Provision", and an unlisted code gives "".
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_Formatted As String
        Get
            Dim vformat As String = ""
            If UserGetFormattedValue("ActivityRateChargeBasis", vformat) = True Then
                Return vformat
            End If

            If ActivityRateChargeBasis Is Nothing Then
                Return ""
            Else
                Select Case ActivityRateChargeBasis
                    Case "H"
                        Return "Charge per Hour"

                    Case "M"
                        Return "Monthly"

                    Case "P"
                        Return "Provision"

                    Case "S"
                        Return "Charge per Session"

                    Case "T"
                        Return "Charge per Term"

                    Case "Y"
                        Return "Charge per Year/Provision"

                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

#End Region
#Region "Property - ActivityRateDsc - NVarChar(500) NOT NULL"

    ''' <summary>
    ''' Free-text NVarChar(500) field. Design mode returns a literal sample string. At runtime it
    ''' reads ItemModel, then the "ActivityRateDsc" lookup column.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)> Public Property ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRateDsc
            ElseIf LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of System.String)("ActivityRateDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, but an empty string is accepted and written through. Length is
            ' not checked here beyond what the MaxLength attribute conveys to the editor.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim orig As String = ItemModel.ActivityRateDsc
            ' There is no _Formatted for free text, so only the raw property is re-raised.
            If ChangePropertyValue(Of String)(ItemModel.ActivityRateDsc, value, "ActivityRateDsc") Then

                RaisePropertyChanged("ActivityRateDsc")
            End If

            PropertyModified(Of String)("ActivityRateDsc", orig, True)

        End Set
    End Property

    ''' <summary>
    ''' The English fallback "Activity Rate" matches ActivityRate_Label's, but the language key
    ''' differs ("ActivityRateDsc"), so the two labels can be translated separately.
    ''' </summary>
    Public ReadOnly Property ActivityRateDsc_Label As String
        Get
            Dim strVal As String = ""


            If UserGetLabelDsc("ActivityRateDsc", strVal) = True Then
            Else
                strVal = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If

            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' In View mode an empty or Nothing description hides the field. Other modes always show it
    ''' when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case eViewMode.View
                            If ActivityRateDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Tooltip fallback key is "ActivityRateDsc_ToolTip".
    ''' </summary>
    Public ReadOnly Property ActivityRateDsc_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ActivityRateDsc")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("ActivityRateDsc_ToolTip", "Enter Activity Rate")
            End If
            Return tooltip
        End Get
    End Property

#End Region
#Region "Property - ActivityRateType - Char(1) NOT NULL"

    ''' <summary>
    ''' Design mode returns "D", which _Formatted renders as "Pupil Billed Tuition Charge". Runtime
    ''' reads use ItemModel, then the "ActivityRateType" lookup column.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)> Public Property ActivityRateType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRateType
            ElseIf LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of System.String)("ActivityRateType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing and a missing ItemModel both leave the model untouched.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim orig As String = ItemModel.ActivityRateType
            ' The raw code and its formatted text are re-raised together because the text is
            ' derived from the code.
            If ChangePropertyValue(Of String)(ItemModel.ActivityRateType, value, "ActivityRateType") Then

                RaisePropertyChanged("ActivityRateType")
                RaisePropertyChanged("ActivityRateType_Formatted")
            End If

            PropertyModified(Of String)("ActivityRateType", orig, True)

        End Set
    End Property

    ''' <summary>
    ''' Label comes from the hook or, failing that, the language entry "ActivityRateType".
    ''' </summary>
    Public ReadOnly Property ActivityRateType_Label As String
        Get
            Dim strVal As String = ""


            If UserGetLabelDsc("ActivityRateType", strVal) = True Then
            Else
                strVal = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If

            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the other coded fields: in View mode an empty code hides the field, and
    ''' elsewhere Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case eViewMode.View
                            If ActivityRateType = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Option-level flag for one rate-type choice. Only the user hook can hide it; Notspecified
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateType_DirectTuitionCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateType_GroupMembershipCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule, keyed "ActivityRateType_HireCharge".
    ''' </summary>
    Public ReadOnly Property ActivityRateType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateType_HireCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateType_IndirectTuitionCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule, keyed "ActivityRateType_Workshop".
    ''' </summary>
    Public ReadOnly Property ActivityRateType_Workshop_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateType_Workshop")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language entry "ActivityRateType_ToolTip" when the user hook gives no
    ''' text.
    ''' </summary>
    Public ReadOnly Property ActivityRateType_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ActivityRateType")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("ActivityRateType_ToolTip", "Select the type of activity this rate is applied to")
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' A user format takes precedence. Otherwise each one-letter code maps to fixed text: for
    ''' example, "S" gives "School Billed Tuition Charge", "W" gives "School Billed Workshop
    ''' Charge", and any other code gives "".
    ''' </summary>
    Public ReadOnly Property ActivityRateType_Formatted As String
        Get
            Dim vformat As String = ""
            If UserGetFormattedValue("ActivityRateType", vformat) = True Then
                Return vformat
            End If

            If ActivityRateType Is Nothing Then
                Return ""
            Else
                Select Case ActivityRateType
                    Case "D"
                        Return "Pupil Billed Tuition Charge"

                    Case "G"
                        Return "Group Membership Charge"

                    Case "H"
                        Return "Hire Charge"

                    Case "S"
                        Return "School Billed Tuition Charge"

                    Case "W"
                        Return "School Billed Workshop Charge"

                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

#End Region
#Region "Property - BandTimeEquivType - Bit NOT NULL"

    ''' <summary>
    ''' Bit column exposed as Boolean. Design mode returns False, and returning Nothing with no
    ''' source also yields False, because Nothing converts to a Boolean's default.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")> Public Property BandTimeEquivType As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.BandTimeEquivType
            ElseIf LKActivityRateViewModel IsNot Nothing Then
                Return LKActivityRateViewModel.GetValue(Of System.Boolean)("BandTimeEquivType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' No Nothing check is needed for a value type. Only a missing ItemModel blocks the
            ' write.
            If ItemModel Is Nothing Then Return

            Dim orig As Boolean = ItemModel.BandTimeEquivType
            ' Only the raw property is re-raised on change; this field has no formatted companion.
            If ChangePropertyValue(Of Boolean)(ItemModel.BandTimeEquivType, value, "BandTimeEquivType") Then

                RaisePropertyChanged("BandTimeEquivType")
            End If

            ' Reported with the original value even when no change was detected, like every other
            ' setter here.
            PropertyModified(Of Boolean)("BandTimeEquivType", orig, True)

        End Set
    End Property

    ''' <summary>
    ''' Label from the hook, else the language entry "BandTimeEquivType".
    ''' </summary>
    Public ReadOnly Property BandTimeEquivType_Label As String
        Get
            Dim strVal As String = ""


            If UserGetLabelDsc("BandTimeEquivType", strVal) = True Then
            Else
                strVal = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' A Boolean has no empty state, so with Notspecified the field shows in every view mode,
    ''' including View with a False value. Only Hide or an unexpected enum value hides it.
    ''' </summary>
    Public ReadOnly Property BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BandTimeEquivType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case eViewMode.View
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region
#End Region
End Class
