' Exposes a study member's fields (three dates, two strings and two Guid values) as bindable
' properties. Each field has a value property plus label, tooltip and visibility companions, and
' some also have a formatted text or a checkbox toggle. Reads come from ItemModel when one is set,
' otherwise by column name from LKStudyMemberViewModel, and in design mode from fixed samples.
' Writes go only to ItemModel: each setter keeps the old value, updates the model through
' ChangePropertyValue, raises notifications for the value and its dependent properties, flags the
' model, the view model and any attached parent collection as modified, and then reports through
' PropertyModified. User hooks for labels, formatting and visibility are asked first, before the
' standard behaviour applies.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "Properties - Model Related"
    ''' <summary>Returns or sets the associated model (Impl.)</summary>
    Public Overloads Property ItemModel As StudyMemberModel
        Get
            Return ItemModelBase
        End Get
        Set(value As StudyMemberModel)
            ItemModelBase = value
        End Set
    End Property

#End Region


#Region "Properties"
    ''' <summary>Returned formatted AcceptDate value</summary>
    Public ReadOnly Property AcceptDate_Formatted As String
        Get
            ' Starts empty so that a Nothing date with no user override produces an empty string
            ' rather than Nothing.
            Dim formattedValue As String = ""

            ' A user hook may supply the text. When it returns True its output is used as is, even
            ' while AcceptDate is Nothing.
            If UserGetFormattedValue("AcceptDate", formattedValue) Then
                Return formattedValue
            End If

            If Not AcceptDate Is Nothing Then
                ' Formats with the current UI culture as a two-digit day, an abbreviated month
                ' name and a two-digit year, so the month name follows the user's interface
                ' language.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptDate)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>Returns or sets the AcceptDate</summary>
    <VSEditor("tblStudyMember", "AcceptDate")>
    Public Property AcceptDate As Date?
        Get
            ' In design mode a fixed sample is returned before anything else runs; Visual Basic's
            ' implicit conversion turns the string into a Date?.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' When a model is present it is the only source: a Nothing date in the model is
            ' returned as Nothing, and the lookup view model is not consulted.
            If Not ItemModel Is Nothing Then
                If ItemModel.AcceptDate Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.AcceptDate
                End If
            End If
            ' Without a model, the value is read by column name from the lookup view model. This
            ' path is read-only, because the setter returns early when ItemModel is Nothing.
            If Not LKStudyMemberViewModel Is Nothing Then
                Return LKStudyMemberViewModel.GetValue(Of Date?)("AcceptDate")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' Assignments made before a model is set are dropped silently, with no notification
            ' and no modification flags.
            If ItemModel Is Nothing Then Return
            ' Captured before ChangePropertyValue updates the model, so PropertyModified below
            ' receives the previous date rather than the new one.
            Dim oldValue = ItemModel.AcceptDate
            Dim changed = Me.ChangePropertyValue(ItemModel.AcceptDate, value, "AcceptDate")
            ' Notifications fire only when ChangePropertyValue reports a real change. They include
            ' _Formatted and _Visible because both are computed from this date.
            If changed Then
                RaisePropertyChanged("AcceptDate")
                RaisePropertyChanged("AcceptDate_Formatted")
                RaisePropertyChanged("AcceptDate_Visible")
            End If
            ' These flags are set on every assignment, even one that repeats the current value and
            ' raised no notifications. The parent collection is flagged only while Attached is
            ' True.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Runs last, after the model and the flags are updated, and passes the value from
            ' before the assignment.
            PropertyModified("AcceptDate", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label takes priority. Otherwise the language table is asked for the
    ''' AcceptDate key, with "Accept Date" as the default text.
    ''' </summary>
    Public ReadOnly Property AcceptDate_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("AcceptDate", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("AcceptDate", "Accept Date")
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether AcceptDate holds a value; the getter is True exactly when the date
    ''' is not Nothing.
    ''' </summary>
    Public Property AcceptDate_IsChecked As Boolean
        Get
            Return AcceptDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = (AcceptDate IsNot Nothing)
            ' Checking stamps today's date with no time part. It replaces any stored date, even
            ' when the box was already checked. Unchecking clears the date. Because the assignment
            ' goes through the AcceptDate setter, the model update, notifications and modification
            ' flags all happen there. For example, checking an empty field stores today and the
            ' box then reads True.
            AcceptDate = If(value, New Date?(DateTime.Now.Date), Nothing)
            RaisePropertyChanged("AcceptDate_IsChecked")
            RaisePropertyChanged("AcceptDate_Visible")
            ' oldValue is the checked state from before the toggle (False when the field was
            ' empty), not the old date.
            PropertyModified("AcceptDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcceptDate_Visible As Boolean
        Get
            ' Technical fields are always hidden and user-defined ones always shown. Under
            ' standard rules the field is hidden in browse mode only when no date is set, and it
            ' is shown in every other view mode. Any other result from the hook hides it.
            Select Case UserCodeCheckVisibility("AcceptDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.TECHNICAL : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.USERDEFINED : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.STANDARD
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.BROWSE Then
                        Return AcceptDate IsNot Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcceptDate_ToolTip As String
        Get
            ' The text comes only from the user-defined tooltip lookup for this field; no default
            ' text is supplied.
            Dim toolTipText As String = UserDefinedToolTip("AcceptDate")
            If toolTipText = "" Then toolTipText = ""
            Return toolTipText
        End Get
    End Property

    ''' <summary>Returns or sets the ApplicationRef</summary>
    Public Overrides Property ApplicationRef As String
        Get
            ' Same source order as the date getters: the design-mode sample, then the model's
            ' value (even Nothing), then the lookup view model by name, else Nothing.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.ApplicationRef
            If Not LKStudyMemberViewModel Is Nothing Then Return LKStudyMemberViewModel.GetValue(Of String)("ApplicationRef")
            Return Nothing
        End Get
        Set(value As String)
            If ItemModel Is Nothing Then Return
            ' A Nothing value is ignored, so this setter cannot reset the reference to Nothing. An
            ' empty string is passed on to ChangePropertyValue like any other text.
            If value Is Nothing Then Return
            Dim oldValue = ItemModel.ApplicationRef
            Dim changed = Me.ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef")
            ' Only ApplicationRef itself is notified on a change; the modification flags and
            ' PropertyModified below run whether or not the value changed.
            If changed Then
                RaisePropertyChanged("ApplicationRef")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ApplicationRef", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationRef_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ApplicationRef", labelText) Then Return labelText
            ' Falls back to the language table's ApplicationRef entry, with "Application Ref" as
            ' the default when no user label is defined.
            Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
        End Get
    End Property


    Public Overrides ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.TECHNICAL : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.USERDEFINED : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.STANDARD
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.BROWSE Then
                        ' In Visual Basic, a Nothing string compares equal to "", so in browse
                        ' mode a missing reference and an empty one are both hidden.
                        Return ApplicationRef <> ""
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
            Dim toolTipText As String = UserDefinedToolTip("ApplicationRef")
            If toolTipText = "" Then toolTipText = ""
            Return toolTipText
        End Get
    End Property

    ''' <summary>Returns or sets the AuditionApplicant</summary>
    <VSEditor("tblStudyMember", "AuditionApplicant")>
    Public Property AuditionApplicant As Guid?
        Get
            ' In design mode a fixed Guid is returned, and neither the model nor the lookup view
            ' model is read.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.AuditionApplicant Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.AuditionApplicant
                End If
            End If
            ' The lookup fallback reads the value by column name as Guid?, so a missing value
            ' comes back as Nothing and the getter still ends in Nothing.
            If Not LKStudyMemberViewModel Is Nothing Then
                Return LKStudyMemberViewModel.GetValue(Of Guid?)("AuditionApplicant")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.AuditionApplicant
            ' Besides the value and its visibility, AuditionApplicant_AuditionApplicantLK is
            ' notified on a change so that bindings on that property read it again.
            Dim changed = Me.ChangePropertyValue(ItemModel.AuditionApplicant, value, "AuditionApplicant")
            If changed Then
                RaisePropertyChanged("AuditionApplicant")
                RaisePropertyChanged("AuditionApplicant_Visible")
                RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AuditionApplicant", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("AuditionApplicant", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
        End Get
    End Property

    Public Property AuditionApplicant_IsChecked As Boolean
        Get
            ' Checked means that an applicant Guid is present; there is no separate stored flag.
            Return AuditionApplicant IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = (AuditionApplicant IsNot Nothing)
            ' Unlike the date toggles, checking sets no value; only unchecking changes anything,
            ' by clearing the Guid through the setter. Checking an empty field therefore leaves
            ' AuditionApplicant Nothing, and the getter still returns False.
            If Not value Then AuditionApplicant = Nothing
            RaisePropertyChanged("AuditionApplicant_IsChecked")
            RaisePropertyChanged("AuditionApplicant_Visible")
            PropertyModified("AuditionApplicant_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            ' Same rules as the date fields: technical hides and user-defined shows. Under
            ' standard rules, browse mode shows the field only when a Guid is set, and other view
            ' modes always show it.
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.TECHNICAL : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.USERDEFINED : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.STANDARD
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.BROWSE Then
                        Return AuditionApplicant IsNot Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("AuditionApplicant")
            If toolTipText = "" Then toolTipText = ""
            Return toolTipText
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim formattedValue As String = ""

            ' The user formatting hook is tried first. Without it, a set date is shown as day,
            ' abbreviated month and two-digit year in the UI culture, and a Nothing date as an
            ' empty string.
            If UserGetFormattedValue("ChangeRequestDate", formattedValue) Then
                Return formattedValue
            End If

            If Not ChangeRequestDate Is Nothing Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>Returns or sets the ChangeRequestDate</summary>
    Public Overrides Property ChangeRequestDate As Date?
        Get
            ' Design mode returns the fixed sample date through implicit string conversion;
            ' otherwise the model, and then the lookup view model, supply the value.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If Not ItemModel Is Nothing Then
                If ItemModel.ChangeRequestDate Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ChangeRequestDate
                End If
            End If
            If Not LKStudyMemberViewModel Is Nothing Then
                Return LKStudyMemberViewModel.GetValue(Of Date?)("ChangeRequestDate")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.ChangeRequestDate
            ' oldValue above is read from the model before this call, so PropertyModified can
            ' report the date as it was before this assignment.
            Dim changed = Me.ChangePropertyValue(ItemModel.ChangeRequestDate, value, "ChangeRequestDate")
            If changed Then
                RaisePropertyChanged("ChangeRequestDate")
                RaisePropertyChanged("ChangeRequestDate_Formatted")
                RaisePropertyChanged("ChangeRequestDate_Visible")
            End If
            ' Runs even when ChangePropertyValue reports no change, so assigning the same date
            ' still marks the model, this view model and an attached parent collection as
            ' modified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ChangeRequestDate", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ChangeRequestDate", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
        End Get
    End Property


    Public Overrides Property ChangeRequestDate_IsChecked As Boolean
        Get
            Return ChangeRequestDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = (ChangeRequestDate IsNot Nothing)
            ' Checking always writes today's date without a time part, replacing an existing date;
            ' unchecking writes Nothing. Both go through the ChangeRequestDate setter.
            ChangeRequestDate = If(value, New Date?(DateTime.Now.Date), Nothing)
            RaisePropertyChanged("ChangeRequestDate_IsChecked")
            RaisePropertyChanged("ChangeRequestDate_Visible")
            PropertyModified("ChangeRequestDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.TECHNICAL : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.USERDEFINED : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.STANDARD
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.BROWSE Then
                        ' In browse mode under standard rules, an empty ChangeRequestDate hides
                        ' the field; in other modes it is shown regardless of the value.
                        Return ChangeRequestDate IsNot Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("ChangeRequestDate")
            If toolTipText = "" Then toolTipText = ""
            Return toolTipText
        End Get
    End Property

    ''' <summary>Returns or sets the ChangeRequestInfo</summary>
    Public Overrides Property ChangeRequestInfo As String
        Get
            ' Reads follow the usual order: design sample, then the model's value, then a by-name
            ' lookup; Nothing is returned when no source is available.
            If Bootstrapper.IsDesignMode Then Return "(ChangeRequestInfo Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.ChangeRequestInfo
            If Not LKStudyMemberViewModel Is Nothing Then Return LKStudyMemberViewModel.GetValue(Of String)("ChangeRequestInfo")
            Return Nothing
        End Get
        Set(value As String)
            If ItemModel Is Nothing Then Return
            ' As with ApplicationRef, Nothing is discarded, so clearing the text from a binding
            ' has to store an empty string instead.
            If value Is Nothing Then Return
            Dim oldValue = ItemModel.ChangeRequestInfo
            Dim changed = Me.ChangePropertyValue(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo")
            If changed Then
                RaisePropertyChanged("ChangeRequestInfo")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ChangeRequestInfo", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ChangeRequestInfo", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
        End Get
    End Property


    Public Overrides ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.TECHNICAL : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.USERDEFINED : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.STANDARD
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.BROWSE Then
                        ' Nothing and an empty string both compare equal to "" here, so either one
                        ' hides the field in browse mode.
                        Return ChangeRequestInfo <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("ChangeRequestInfo")
            If toolTipText = "" Then toolTipText = ""
            Return toolTipText
        End Get
    End Property

    ''' <summary>Returns or sets the Debtor</summary>
    Public Overrides Property Debtor As Guid?
        Get
            ' The design-mode Guid is returned before any model or lookup access.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.Debtor Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.Debtor
                End If
            End If
            If Not LKStudyMemberViewModel Is Nothing Then
                Return LKStudyMemberViewModel.GetValue(Of Guid?)("Debtor")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Debtor
            ' The setter works whether or not the Guid is Nothing; clearing Debtor stores Nothing
            ' in the model and, on a change, refreshes _Visible and Debtor_DebtorLK.
            Dim changed = Me.ChangePropertyValue(ItemModel.Debtor, value, "Debtor")
            If changed Then
                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_Visible")
                RaisePropertyChanged("Debtor_DebtorLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Debtor", oldValue, True)
        End Set
    End Property


    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Debtor", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    Public Overrides Property Debtor_IsChecked As Boolean
        Get
            Return Debtor IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = (Debtor IsNot Nothing)
            ' As with AuditionApplicant, only unchecking has an effect, and it clears Debtor
            ' through its setter; checking an empty field leaves it empty, so Debtor_IsChecked
            ' stays False.
            If Not value Then Me.Debtor = Nothing
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.TECHNICAL : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.USERDEFINED : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.STANDARD
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.BROWSE Then
                        ' Standard rules in browse mode show the field only when a Debtor Guid is
                        ' present.
                        Return Debtor IsNot Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("Debtor")
            If toolTipText = "" Then toolTipText = ""
            Return toolTipText
        End Get
    End Property


    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim formattedValue As String = ""

            ' A True result from the user hook returns its text unchanged; otherwise the date
            ' format below or an empty string is used.
            If UserGetFormattedValue("FinishDate", formattedValue) Then
                Return formattedValue
            End If

            If Not FinishDate Is Nothing Then
                ' Uses the same culture-dependent day, abbreviated month and two-digit year
                ' pattern as the other date fields, so all dates in this view model display
                ' consistently.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>Returns or sets the FinishDate</summary>
    Public Overrides Property FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If Not ItemModel Is Nothing Then
                If ItemModel.FinishDate Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.FinishDate
                End If
            End If
            If Not LKStudyMemberViewModel Is Nothing Then
                Return LKStudyMemberViewModel.GetValue(Of Date?)("FinishDate")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.FinishDate
            ' Change detection is delegated to ChangePropertyValue, and only its True result
            ' triggers notifications for FinishDate, _Formatted and _Visible.
            Dim changed = Me.ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate")
            If changed Then
                RaisePropertyChanged("FinishDate")
                RaisePropertyChanged("FinishDate_Formatted")
                RaisePropertyChanged("FinishDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("FinishDate", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("FinishDate", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
        End Get
    End Property


    Public Overrides Property FinishDate_IsChecked As Boolean
        Get
            Return FinishDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = (FinishDate IsNot Nothing)
            ' Checking replaces any existing FinishDate with today's date and no time part;
            ' unchecking clears it. Either write goes through the FinishDate setter and its
            ' modification flags.
            FinishDate = If(value, New Date?(DateTime.Now.Date), Nothing)
            RaisePropertyChanged("FinishDate_IsChecked")
            RaisePropertyChanged("FinishDate_Visible")
            PropertyModified("FinishDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Visible As Boolean
        Get
            ' Technical hides and user-defined shows. Under standard rules in browse mode, a
            ' Nothing FinishDate hides the field and any date shows it; non-browse modes always
            ' show it, and unknown results hide it.
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.TECHNICAL : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.USERDEFINED : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.STANDARD
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.BROWSE Then
                        Return FinishDate IsNot Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
