' Wraps an ExamSessionApplicantModel so its fields can be bound to a user interface, giving each
' field a value property plus companion Label, Visible, ToolTip and sometimes Formatted
' properties. Each getter tries four sources in order: a design-time placeholder, the wrapped
' ItemModel, the LKExamSessionApplicantViewModel looked up by field name, and finally the type's
' default. Each setter writes only into ItemModel, raises change notifications for the field and
' the companions that depend on it, then flags the model, the parent collection when attached, and
' this view model as modified before reporting the old value to PropertyModified. The companion
' properties first ask a user hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility, UserDefinedToolTip) and use built-in defaults only when the hook gives
' nothing.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

#End Region

Partial Public Class ExamSessionApplicantViewModel

#Region "AccompanistCost"

    ''' <summary>
    ''' The model object we are wrapping
    ''' </summary>
    Public Shadows Property ItemModel As ExamSessionApplicantModel
        Get
            ' Every getter and setter in this class goes through this property, so the object held
            ' in MyBase.ItemModelBase is the one that field edits actually change.
            Return MyBase.ItemModelBase
        End Get
        Set(value As ExamSessionApplicantModel)
            ' Replacing the wrapped model raises no notifications here, so bound controls keep
            ' showing the old values until something else refreshes them.
            MyBase.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property AccompanistCost_Formatted As String
        Get
            ' When UserGetFormattedValue returns True, Result already holds the hook's text and
            ' the built-in currency format is skipped.
            Dim Result As String = ""
            If (Not UserGetFormattedValue("AccompanistCost", Result)) Then
                ' "{0:c}" with no provider uses the current culture, so 12.5 becomes "$12.50"
                ' under en-US; ApplicationDateTime_Formatted uses the UI culture instead.
                Result = String.Format("{0:c}", AccompanistCost)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' set/get AccompanistCost
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "AccompanistCost")>
    Public Property AccompanistCost As Decimal
        Get
            ' Design mode is checked first so a designer surface gets a non-zero sample value
            ' without needing a model or lookup source.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return (ItemModel.AccompanistCost)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                ' The lookup is by the literal field name, so renaming the field means changing
                ' this string too, or the lookup source will not find the value.
                Return (LKExamSessionApplicantViewModel.GetValue(Of Decimal)("AccompanistCost"))
            Else
                ' For a Decimal, Nothing becomes 0, so an unbacked view model reads as a zero
                ' cost.
                Return Nothing
            End If
        End Get
        Set(Value As Decimal)

            ' Writes go only to ItemModel; when the view model is backed only by
            ' LKExamSessionApplicantViewModel, the assignment is dropped without any error or
            ' notification.
            If (ItemModel IsNot Nothing) Then

                ' The old value is captured before ChangePropertyValue runs, because
                ' PropertyModified at the end needs the value as it was before this assignment.
                Dim OriginalValue As Decimal = ItemModel.AccompanistCost

                ' Notifications are raised only when ChangePropertyValue returns True;
                ' AccompanistCost_Formatted is raised with the field because its text is derived
                ' from AccompanistCost.
                If (Me.ChangePropertyValue(ItemModel.AccompanistCost, Value, "AccompanistCost")) Then
                    RaisePropertyChanged("AccompanistCost")
                    RaisePropertyChanged("AccompanistCost_Formatted")
                End If

                ' This and the Modified flags below run on every assignment that reaches this
                ' point, even when ChangePropertyValue returned False, so assigning the same value
                ' still marks the record as modified.
                ItemModel.MarkAsModified()

                ' ParentCollection is touched only while Attached is True, so a detached view
                ' model changes only its own flags.
                If (Me.Attached) Then
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                ' Runs last, so by the time it is called ItemModel already holds the new value and
                ' the original arrives as the argument.
                PropertyModified(Of Decimal)(NameOf(AccompanistCost), OriginalValue)

            End If

        End Set
    End Property

    ''' <summary>
    ''' A formatted label for the AccompanistCost object
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Label As String
        Get
            ' The user hook can supply its own label; otherwise the language table is asked for
            ' the "AccompanistCost" key, with "Accompanist Cost" as the default text.
            Dim result As String = ""
            If (Not UserGetLabelDsc("AccompanistCost", result)) Then
                result = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' OverRidable property defining weather or not the AccompanistCost label should be visable.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Visible As Boolean
        Get
            ' The hook can force the field shown or hidden; UndefinedBehaviour applies the
            ' built-in rule, and any other result hides it.
            Select Case UserCodeCheckVisibility("AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisableAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisabileAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UndefinedBehaviour
                    ' In SearchEdit mode a zero cost counts as empty and is hidden: 0 gives False
                    ' and 25 gives True; in every other view mode the field is shown.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchEdit) Then
                        If (AccompanistCost = Decimal.Zero) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccompanistCost_ToolTip As String
        Get
            ' The tooltip comes only from the user hook; there is no built-in default text.
            Dim Result As String = UserDefinedToolTip("AccompanistCost")
            ' In Visual Basic, Nothing = "" is True, so a Nothing from the hook is turned into an
            ' empty string here and callers never receive Nothing.
            If (Result = "") Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "AccompanistRequired"
    ''' <summary>
    ''' set/get AccompanistRequired
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "AccompanistRequired")>
    Public Property AccompanistRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' CBool(0) is False, so designers show the box unticked.
                Return CBool(0)
            ElseIf ItemModel IsNot Nothing Then
                Return (ItemModel.AccompanistRequired)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                ' As with AccompanistCost, the string key must match the field name for the lookup
                ' source.
                Return (LKExamSessionApplicantViewModel.GetValue(Of Boolean)("AccompanistRequired"))
            Else
                ' Nothing for a Boolean is False, so an unbacked view model reports no accompanist
                ' required.
                Return Nothing
            End If
        End Get
        Set(Value As Boolean)

            If (ItemModel IsNot Nothing) Then

                Dim OriginalValue As Boolean = ItemModel.AccompanistRequired

                ' Only the field itself is raised; this field has no Formatted companion that
                ' depends on it.
                If (Me.ChangePropertyValue(ItemModel.AccompanistRequired, Value, "AccompanistRequired")) Then
                    RaisePropertyChanged("AccompanistRequired")
                End If

                ' Flagged as modified even when the value did not change, as in the other setters.
                ItemModel.MarkAsModified()

                If (Me.Attached) Then
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(Of Boolean)(NameOf(AccompanistRequired), OriginalValue)

            End If

        End Set
    End Property

    ''' <summary>
    ''' A formatted label for the AccompanistRequired object
    ''' </summary>
    Public ReadOnly Property AccompanistRequired_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AccompanistRequired", result)) Then
                result = XperiosLanguage.GetLanguageString("AccompanistRequired", "Accompanist Required")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' OverRidable property defining weather or not the AccompanistRequired label should be visable.
    ''' </summary>
    Public ReadOnly Property AccompanistRequired_Visible As Boolean
        Get
            ' UndefinedBehaviour gives True in both branches, so unlike the other fields this one
            ' stays visible in SearchEdit mode whatever its value.
            Select Case UserCodeCheckVisibility("AccompanistRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisableAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisabileAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UndefinedBehaviour
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchEdit) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccompanistRequired_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("AccompanistRequired")
            If (Result = "") Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "AdditionalInformationForm"
    ''' <summary>
    ''' set/get AdditionalInformationForm
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "AdditionalInformationForm")>
    Public Overrides Property AdditionalInformationForm As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches give the same result: the model's Guid when set, and an empty
                ' Nullable otherwise.
                If (ItemModel.AdditionalInformationForm.HasValue) Then
                    Return (ItemModel.AdditionalInformationForm)
                Else
                    Return Nothing
                End If
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                ' The lookup is typed as Nullable(Of Guid), so a missing form reads as no value
                ' rather than as a Guid.
                Return (LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of Guid))("AdditionalInformationForm"))
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Nullable(Of Guid))

            ' Unlike the string setters there is no Nothing guard, because assigning Nothing is
            ' how the form is cleared; AdditionalInformationForm_IsChecked relies on this when
            ' unticked.
            If (ItemModel IsNot Nothing) Then

                Dim OriginalValue As System.Nullable(Of Guid) = ItemModel.AdditionalInformationForm

                If (Me.ChangePropertyValue(ItemModel.AdditionalInformationForm, Value, "AdditionalInformationForm")) Then
                    ' _Visible is raised with the field because in SearchEdit mode its visibility
                    ' depends on whether a Guid is set, and the LK-named property is raised so any
                    ' binding to that name reloads.
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    RaisePropertyChanged("AdditionalInformationForm_AdditionalInformationFormLK")
                End If

                ItemModel.MarkAsModified()

                If (Me.Attached) Then
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(Of System.Nullable(Of Guid))(NameOf(AdditionalInformationForm), OriginalValue)

            End If

        End Set
    End Property

    ''' <summary>
    ''' A formatted label for the AdditionalInformationForm object
    ''' </summary>
    Public Overrides ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AdditionalInformationForm", result)) Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result
        End Get
    End Property

    Public Overrides Property AdditionalInformationForm_IsChecked As Boolean
        Get
            ' Ticked exactly when a form Guid is set, so it always reflects
            ' AdditionalInformationForm and keeps no state of its own.
            Return (Not (AdditionalInformationForm Is Nothing))
        End Get
        Set(value As Boolean)

            ' Taken from the Guid before any change, since the branches below may clear or replace
            ' it.
            Dim OriginalValue As Boolean = (Not (AdditionalInformationForm Is Nothing))

            If (Not value) Then
                ' Clearing goes through the AdditionalInformationForm setter, which raises its own
                ' notifications and records its own PropertyModified entry before this one.
                AdditionalInformationForm = Nothing
            Else
                ' With an empty AvailableTortenixFormLK, the user gets a message and nothing is
                ' assigned, so the Guid stays unset and IsChecked still reads False.
                If (AvailableTortenixFormLK.Count = 0) Then
                    DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' The first available form is picked as the default; the user can change the
                    ' choice later through AdditionalInformationForm_TortenixFormLK.
                    AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If

            ' Raised on every path, including the failed tick, so a checkbox the user just ticked
            ' re-reads False and unticks when no forms exist.
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")

            ' Reported even when the check state ends up unchanged, as in the empty-list case.
            PropertyModified(Of Boolean)(NameOf(AdditionalInformationForm_IsChecked), OriginalValue)

        End Set
    End Property

    ''' <summary>
    ''' OverRidable property defining weather or not the AdditionalInformationForm label should be visable.
    ''' </summary>
    Public Overrides ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisableAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisabileAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UndefinedBehaviour
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchEdit) Then
                        ' In SearchEdit mode an unset form counts as empty and is hidden; other
                        ' view modes always show it.
                        If (AdditionalInformationForm.HasValue = False) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("AdditionalInformationForm")
            If (Result = "") Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "AdditionalInformationXML"
    Public ReadOnly Property AdditionalInformationXML_Formatted As String
        Get
            Dim Result As String = ""
            ' The hook can give its own text; otherwise the raw XML is passed through
            ' CoreFunctions.FormatXMLContent for display.
            If (Not UserGetFormattedValue("AdditionalInformationXML", Result)) Then
                Result = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' set/get AdditionalInformationXML
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "AdditionalInformationXML")>
    Public Overrides Property AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return (ItemModel.AdditionalInformationXML)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return (LKExamSessionApplicantViewModel.GetValue(Of String)("AdditionalInformationXML"))
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)

            ' Assigning Nothing is ignored completely: the model keeps its value, nothing is
            ' flagged and no notification is raised, so clearing needs "" instead.
            If (Value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then

                Dim OriginalValue As String = ItemModel.AdditionalInformationXML

                If (Me.ChangePropertyValue(ItemModel.AdditionalInformationXML, Value, "AdditionalInformationXML")) Then
                    ' The Formatted companion is raised too, since its text is built from this
                    ' value.
                    RaisePropertyChanged("AdditionalInformationXML")
                    RaisePropertyChanged("AdditionalInformationXML_Formatted")
                End If

                ItemModel.MarkAsModified()

                If (Me.Attached) Then
                    ' As in the other setters, the parent collection is flagged only while
                    ' attached.
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                ' The original may be Nothing if the model never had XML, even though Nothing can
                ' never be assigned through this setter.
                PropertyModified(Of String)(NameOf(AdditionalInformationXML), OriginalValue)

            End If

        End Set
    End Property

    ''' <summary>
    ''' A formatted label for the AdditionalInformationXML object
    ''' </summary>
    Public Overrides ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AdditionalInformationXML", result)) Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' OverRidable property defining weather or not the AdditionalInformationXML label should be visable.
    ''' </summary>
    Public Overrides ReadOnly Property AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisableAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisabileAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UndefinedBehaviour
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchEdit) Then
                        ' Because Nothing = "" is True in Visual Basic, both an empty and a
                        ' missing XML value hide the field in SearchEdit mode.
                        If (AdditionalInformationXML = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_ToolTip As String
        Get
            ' The tooltip again comes only from the hook, with Nothing turned into "" by the
            ' comparison below.
            Dim Result As String = UserDefinedToolTip("AdditionalInformationXML")
            If (Result = "") Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "ApplicantsTeacherEmail"
    ''' <summary>
    ''' set/get ApplicantsTeacherEmail
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ApplicantsTeacherEmail", MaxLength:=256)>
    Public Property ApplicantsTeacherEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicantsTeacherEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return (ItemModel.ApplicantsTeacherEmail)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                ' Reads from the lookup source by the literal name "ApplicantsTeacherEmail" when
                ' no model is wrapped.
                Return (LKExamSessionApplicantViewModel.GetValue(Of String)("ApplicantsTeacherEmail"))
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)

            ' A Nothing assignment leaves the stored email as it is; assign "" to clear it.
            If (Value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then

                Dim OriginalValue As String = ItemModel.ApplicantsTeacherEmail

                ' No Formatted companion exists for this field, so only the field itself is raised
                ' on change.
                If (Me.ChangePropertyValue(ItemModel.ApplicantsTeacherEmail, Value, "ApplicantsTeacherEmail")) Then
                    RaisePropertyChanged("ApplicantsTeacherEmail")
                End If

                ' Flagged as modified on every assignment that gets past the Nothing guard,
                ' changed or not.
                ItemModel.MarkAsModified()

                If (Me.Attached) Then
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(Of String)(NameOf(ApplicantsTeacherEmail), OriginalValue)

            End If

        End Set
    End Property

    ''' <summary>
    ''' A formatted label for the ApplicantsTeacherEmail object
    ''' </summary>
    Public ReadOnly Property ApplicantsTeacherEmail_Label As String
        Get
            Dim result As String = ""
            ' Label lookup follows the same order: user hook, then the language table keyed by the
            ' field name with an English default.
            If (Not UserGetLabelDsc("ApplicantsTeacherEmail", result)) Then
                result = XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail", "Applicants Teacher Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' OverRidable property defining weather or not the ApplicantsTeacherEmail label should be visable.
    ''' </summary>
    Public ReadOnly Property ApplicantsTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicantsTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisableAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisabileAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UndefinedBehaviour
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchEdit) Then
                        ' Both "" and Nothing count as empty here, so an applicant with no teacher
                        ' email is hidden in SearchEdit mode.
                        If (ApplicantsTeacherEmail = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherEmail_ToolTip As String
        Get
            ' Tooltip text comes only from the user hook.
            Dim Result As String = UserDefinedToolTip("ApplicantsTeacherEmail")
            If (Result = "") Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "ApplicantsTeacherName"
    ''' <summary>
    ''' set/get ApplicantsTeacherName
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ApplicantsTeacherName", MaxLength:=256)>
    Public Property ApplicantsTeacherName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicantsTeacherName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return (ItemModel.ApplicantsTeacherName)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return (LKExamSessionApplicantViewModel.GetValue(Of String)("ApplicantsTeacherName"))
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)

            ' A Nothing assignment is ignored, so a teacher name can be blanked only with "".
            If (Value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then

                Dim OriginalValue As String = ItemModel.ApplicantsTeacherName

                ' Only the field is raised, because no other property here is built from the
                ' teacher name.
                If (Me.ChangePropertyValue(ItemModel.ApplicantsTeacherName, Value, "ApplicantsTeacherName")) Then
                    RaisePropertyChanged("ApplicantsTeacherName")
                End If

                ItemModel.MarkAsModified()

                If (Me.Attached) Then
                    Me.ParentCollection.Modified = True
                End If

                ' Modified is set even when the name was not actually changed.
                Modified = True
                PropertyModified(Of String)(NameOf(ApplicantsTeacherName), OriginalValue)

            End If

        End Set
    End Property

    ''' <summary>
    ''' A formatted label for the ApplicantsTeacherName object
    ''' </summary>
    Public ReadOnly Property ApplicantsTeacherName_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("ApplicantsTeacherName", result)) Then
                result = XperiosLanguage.GetLanguageString("ApplicantsTeacherName", "Applicants Teacher Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' OverRidable property defining weather or not the ApplicantsTeacherName label should be visable.
    ''' </summary>
    Public ReadOnly Property ApplicantsTeacherName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicantsTeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisableAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisabileAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UndefinedBehaviour
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchEdit) Then
                        ' Empty or Nothing names are hidden in SearchEdit mode; other view modes
                        ' always show the field.
                        If (ApplicantsTeacherName = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherName_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ApplicantsTeacherName")
            If (Result = "") Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "ApplicationDateTime"
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim Result As String = ""
            If (Not UserGetFormattedValue("ApplicationDateTime", Result)) Then
                ' Uses the UI culture, so the abbreviated month name follows the user's display
                ' language; the format has a two-digit day, a short month name and a two-digit
                ' year, and drops the time.
                Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' set/get ApplicationDateTime
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ApplicationDateTime")>
    Public Overrides Property ApplicationDateTime As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return (ItemModel.ApplicationDateTime)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return (LKExamSessionApplicantViewModel.GetValue(Of DateTime)("ApplicationDateTime"))
            Else
                ' Nothing for a DateTime is DateTime.MinValue, which the visibility rule below
                ' treats as empty.
                Return Nothing
            End If
        End Get
        Set(Value As DateTime)

            If (ItemModel IsNot Nothing) Then

                Dim OriginalValue As DateTime = ItemModel.ApplicationDateTime

                ' ApplicationDateTime_Formatted is raised with the field because its text is built
                ' from this value.
                If (Me.ChangePropertyValue(ItemModel.ApplicationDateTime, Value, "ApplicationDateTime")) Then
                    RaisePropertyChanged("ApplicationDateTime")
                    RaisePropertyChanged("ApplicationDateTime_Formatted")
                End If

                ' As with the other fields, the record is flagged even when the date did not
                ' change.
                ItemModel.MarkAsModified()

                If (Me.Attached) Then
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                ' The old DateTime is passed on so PropertyModified can compare the values or undo
                ' the change.
                PropertyModified(Of DateTime)(NameOf(ApplicationDateTime), OriginalValue)

            End If

        End Set
    End Property

    ''' <summary>
    ''' A formatted label for the ApplicationDateTime object
    ''' </summary>
    Public Overrides ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("ApplicationDateTime", result)) Then
                ' The language key matches the field name; "Application Date Time" is used only
                ' when the table has no entry.
                result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' OverRidable property defining weather or not the ApplicationDateTime label should be visable.
    ''' </summary>
    Public Overrides ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisableAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisabileAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UndefinedBehaviour
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchEdit) Then
                        ' Comparing with Nothing tests against the default DateTime, so an unset
                        ' date is hidden in SearchEdit mode, including when no source backed the
                        ' getter.
                        If (ApplicationDateTime = Nothing) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            ' Only the hook supplies tooltip text; a Nothing result is turned into "".
            Dim Result As String = UserDefinedToolTip("ApplicationDateTime")
            If (Result = "") Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "ApplicationRef"
    ''' <summary>
    ''' set/get ApplicationRef
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ApplicationRef")>
    Public Overrides Property ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return (ItemModel.ApplicationRef)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                ' Reads the reference by name from the lookup source when no model is wrapped.
                Return (LKExamSessionApplicantViewModel.GetValue(Of String)("ApplicationRef"))
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)

            ' A Nothing assignment is ignored, so the reference can never be set to Nothing
            ' through this setter.
            If (Value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then

                Dim OriginalValue As String = ItemModel.ApplicationRef

                ' Only the field is raised; no Formatted companion depends on the reference.
                If (Me.ChangePropertyValue(ItemModel.ApplicationRef, Value, "ApplicationRef")) Then
                    RaisePropertyChanged("ApplicationRef")
                End If

                ItemModel.MarkAsModified()

                If (Me.Attached) Then
                    ' Flags the owning collection only while this view model is attached to it.
                    Me.ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(Of String)(NameOf(ApplicationRef), OriginalValue)

            End If

        End Set
    End Property

    ''' <summary>
    ''' A formatted label for the ApplicationRef object
    ''' </summary>
    Public Overrides ReadOnly Property ApplicationRef_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("ApplicationRef", result)) Then
                result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' OverRidable property defining weather or not the ApplicationRef label should be visable.
    ''' </summary>
    Public Overrides ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisableAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisabileAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UndefinedBehaviour
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchEdit) Then
                        ' An empty or Nothing reference counts as empty in SearchEdit mode and
                        ' hides the field.
                        If (ApplicationRef = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationRef_ToolTip As String
        Get
            ' The tooltip comes solely from UserDefinedToolTip, with Nothing turned into "" by the
            ' comparison below.
            Dim Result As String = UserDefinedToolTip("ApplicationRef")
            If (Result = "") Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "Booker"

#End Region

End Class
