' Exposes the editable fields of an exam session record to bound views, together with each field's
' label, visibility and tooltip, plus its display name, abbreviation, form size and default lookup
' choices. Every value property reads ItemModel first and falls back to the row in
' LKExamSessionViewModel when no model is loaded. Writes go into ItemModel only, through
' ChangePropertyValue, RaisePropertyChanged and PropertyModified in that order. Labels, visibility
' and tooltips each ask a user override first and use built-in defaults otherwise. SetLookupValues
' fills required foreign keys when a record is created, and the lookup lists feed the bound
' choices.
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Partial Public Class ExamSessionViewModel
    Inherits RecordCardBaseViewModel(Of ExamSessionModel)
#Region "Public Properties"
    ''' <summary>
    ''' Flag for asking the applicant to pick an exam subject. The getter's order is fixed: design
    ''' mode gives a constant False, a loaded ItemModel wins over the lookup row, and False is the
    ''' result when neither exists.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestSubject")>
    Public Property RequestSubject As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestSubject
            ElseIf Me.LKExamSessionViewModel IsNot Nothing Then
                Return Me.LKExamSessionViewModel.GetValue(Of Boolean)("RequestSubject")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' The old value is read before ChangePropertyValue runs so PropertyModified gets the
            ' value from before the edit. The setter uses ItemModel only and has no lookup
            ' fallback, so it needs a loaded model.
            Dim OldValue As Boolean = ItemModel.RequestSubject
            If ChangePropertyValue(ItemModel.RequestSubject, value, "RequestSubject") Then RaisePropertyChanged("RequestSubject")
            ' PropertyModified runs even when ChangePropertyValue reports no change, so it is
            ' called on every set, including one that writes the same value.
            Me.PropertyModified("RequestSubject", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RequestSubject_Label As String
        Get
            Dim Dsc As String = ""
            ' A user label wins when UserGetLabelDsc returns True; otherwise the text comes from
            ' GetTextString, keyed by the field name, with the English default as the fallback.
            If Not UserGetLabelDsc("RequestSubject", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RequestSubject", "Request Subject")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property RequestSubject_Visible As Boolean
        Get
            ' Hidden and Visible come from the user override and decide the result directly.
            ' Standard shows the field in every view mode, and any other value hides it.
            Select Case UserCodeCheckVisibility("RequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestSubject_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("RequestSubject")
            ' In Visual Basic a string compared with "" is also equal when it is Nothing, so a
            ' missing user tooltip gets the built-in text as well.
            If Tip = "" Then Tip = "Tick this box to ask the applicant to select an exam subject from a list"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Flag for asking the applicant for the grade they want to take. It follows the same read
    ''' order as RequestSubject: design mode, then ItemModel, then the lookup row, then False.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestGrade")>
    Public Property RequestGrade As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestGrade
            ElseIf Me.LKExamSessionViewModel IsNot Nothing Then
                Return Me.LKExamSessionViewModel.GetValue(Of Boolean)("RequestGrade")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' The old value is captured before the change and passed to PropertyModified after it,
            ' so the edit is recorded with its earlier state.
            Dim OldValue As Boolean = ItemModel.RequestGrade
            If ChangePropertyValue(ItemModel.RequestGrade, value, "RequestGrade") Then RaisePropertyChanged("RequestGrade")
            Me.PropertyModified("RequestGrade", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RequestGrade_Label As String
        Get
            Dim Dsc As String = ""
            ' The label key and the GetTextString key are both the field name, so a user label and
            ' a text-table entry for "RequestGrade" override the same default.
            If Not UserGetLabelDsc("RequestGrade", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RequestGrade", "Request Grade")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property RequestGrade_Visible As Boolean
        Get
            ' For a Boolean field, Standard visibility does not depend on the value, so an
            ' unticked box still shows in display mode.
            Select Case UserCodeCheckVisibility("RequestGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestGrade_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("RequestGrade")
            If Tip = "" Then Tip = "Tick this box to ask the applicant to select an exam grade they wish to take"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Flag for asking the applicant to choose a time slot. When neither ItemModel nor
    ''' LKExamSessionViewModel is available, the getter returns False instead of failing.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public Property RequestTimeSlot As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestTimeSlot
            ElseIf Me.LKExamSessionViewModel IsNot Nothing Then
                Return Me.LKExamSessionViewModel.GetValue(Of Boolean)("RequestTimeSlot")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' The setter writes into ItemModel even if the getter had been reading from the lookup
            ' row, so the stored value and the value shown before the first edit can come from
            ' different sources.
            Dim OldValue As Boolean = ItemModel.RequestTimeSlot
            If ChangePropertyValue(ItemModel.RequestTimeSlot, value, "RequestTimeSlot") Then RaisePropertyChanged("RequestTimeSlot")
            Me.PropertyModified("RequestTimeSlot", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RequestTimeSlot_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("RequestTimeSlot", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RequestTimeSlot", "Request Time Slot")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property RequestTimeSlot_Visible As Boolean
        Get
            ' A Hidden override beats Standard in every view mode. The view-mode test only matters
            ' under Standard, and both of its branches return True.
            Select Case UserCodeCheckVisibility("RequestTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestTimeSlot_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("RequestTimeSlot")
            If Tip = "" Then Tip = "Tick this box to ask the applicant to select a time slot"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Flag for asking the applicant for dates they cannot attend. In design mode the getter
    ''' returns False without touching ItemModel, so designers can bind to it with no data.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public Property RequestUnavailableDates As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestUnavailableDates
            ElseIf Me.LKExamSessionViewModel IsNot Nothing Then
                Return Me.LKExamSessionViewModel.GetValue(Of Boolean)("RequestUnavailableDates")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' The change goes through ChangePropertyValue, and RaisePropertyChanged fires only
            ' when it returns True, so bound views refresh only on a real change.
            Dim OldValue As Boolean = ItemModel.RequestUnavailableDates
            If ChangePropertyValue(ItemModel.RequestUnavailableDates, value, "RequestUnavailableDates") Then RaisePropertyChanged("RequestUnavailableDates")
            Me.PropertyModified("RequestUnavailableDates", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RequestUnavailableDates_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("RequestUnavailableDates", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RequestUnavailableDates", "Request Unavailable Dates")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property RequestUnavailableDates_Visible As Boolean
        Get
            ' This uses the same override-first visibility rule as the other flags: Hidden gives
            ' False, Visible gives True, Standard gives True, and any other value gives False.
            Select Case UserCodeCheckVisibility("RequestUnavailableDates")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestUnavailableDates_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("RequestUnavailableDates")
            If Tip = "" Then Tip = "Tick this box to ask the applicant for any unavailable dates"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Flag for asking the applicant whether a teacher has approved the exam. The lookup fallback
    ''' reads the value by column name through GetValue(Of Boolean).
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public Property RequestTeacherPermission As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestTeacherPermission
            ElseIf Me.LKExamSessionViewModel IsNot Nothing Then
                Return Me.LKExamSessionViewModel.GetValue(Of Boolean)("RequestTeacherPermission")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' OldValue is read from ItemModel before the write, so the history passed to
            ' PropertyModified holds the value from before this set.
            Dim OldValue As Boolean = ItemModel.RequestTeacherPermission
            If ChangePropertyValue(ItemModel.RequestTeacherPermission, value, "RequestTeacherPermission") Then RaisePropertyChanged("RequestTeacherPermission")
            Me.PropertyModified("RequestTeacherPermission", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RequestTeacherPermission_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("RequestTeacherPermission", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RequestTeacherPermission", "Request Teacher Permission")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property RequestTeacherPermission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestTeacherPermission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestTeacherPermission_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("RequestTeacherPermission")
            ' The built-in tooltip is used only when UserDefinedToolTip returns an empty string or
            ' Nothing.
            If Tip = "" Then Tip = "Tick this box to ask the applicant if they have their tearchers permission to take the exam"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Flag for asking the applicant to answer a prerequisite question; the question's text is held
    ''' in PrerequisiteQuestion.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public Property RequestPrerequisite As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestPrerequisite
            ElseIf Me.LKExamSessionViewModel IsNot Nothing Then
                Return Me.LKExamSessionViewModel.GetValue(Of Boolean)("RequestPrerequisite")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Like the other flags, the setter records the earlier value and reports the change
            ' even when the value stays the same.
            Dim OldValue As Boolean = ItemModel.RequestPrerequisite
            If ChangePropertyValue(ItemModel.RequestPrerequisite, value, "RequestPrerequisite") Then RaisePropertyChanged("RequestPrerequisite")
            Me.PropertyModified("RequestPrerequisite", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RequestPrerequisite_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("RequestPrerequisite", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RequestPrerequisite", "Request Prerequisite")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property RequestPrerequisite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestPrerequisite")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestPrerequisite_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("RequestPrerequisite")
            If Tip = "" Then Tip = "Tick this box to ask the applicant to answer a pre-reequesite question"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Free-text question limited by the attribute to 1000 characters. Design mode returns a
    ''' placeholder string so the designer shows text, and the final fallback is Nothing, not an
    ''' empty string.
    ''' </summary>
    <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
    Public Property PrerequisiteQuestion As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PrerequisiteQuestion Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PrerequisiteQuestion
            ElseIf Me.LKExamSessionViewModel IsNot Nothing Then
                Return Me.LKExamSessionViewModel.GetValue(Of String)("PrerequisiteQuestion")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so binding a null never changes ItemModel or calls
            ' PropertyModified. To clear the question, set it to an empty string, which passes
            ' this check.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.PrerequisiteQuestion
                If ChangePropertyValue(ItemModel.PrerequisiteQuestion, value, "PrerequisiteQuestion") Then RaisePropertyChanged("PrerequisiteQuestion")
                Me.PropertyModified("PrerequisiteQuestion", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PrerequisiteQuestion_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("PrerequisiteQuestion", Dsc) Then Dsc = EnsembleViewModel.GetTextString("PrerequisiteQuestion", "Prerequisite Question")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property PrerequisiteQuestion_Visible As Boolean
        Get
            ' Unlike the flag fields, Standard visibility here depends on the value. In display
            ' mode an empty question is hidden; in any other mode the field shows so it can be
            ' filled in.
            Select Case UserCodeCheckVisibility("PrerequisiteQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A Visual Basic string comparison with "" is also true for Nothing, so a
                        ' question that was never set is hidden in display mode too.
                        If PrerequisiteQuestion = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PrerequisiteQuestion_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("PrerequisiteQuestion")
            If Tip = "" Then Tip = "Enter the pre-requesite question"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Flag for asking the applicant to give a date with the prerequisite answer; it uses the same
    ''' model-then-lookup read order as the other flags.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public Property RequestPrerequisiteDate As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestPrerequisiteDate
            ElseIf Me.LKExamSessionViewModel IsNot Nothing Then
                Return Me.LKExamSessionViewModel.GetValue(Of Boolean)("RequestPrerequisiteDate")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Recording OldValue before the change lets PropertyModified receive both the earlier
            ' state and, through ItemModel, the new one.
            Dim OldValue As Boolean = ItemModel.RequestPrerequisiteDate
            If ChangePropertyValue(ItemModel.RequestPrerequisiteDate, value, "RequestPrerequisiteDate") Then RaisePropertyChanged("RequestPrerequisiteDate")
            Me.PropertyModified("RequestPrerequisiteDate", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RequestPrerequisiteDate_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("RequestPrerequisiteDate", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RequestPrerequisiteDate", "Request Prerequisite Date")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property RequestPrerequisiteDate_Visible As Boolean
        Get
            ' Visibility does not depend on RequestPrerequisite; the date flag shows under
            ' Standard whether or not the question is requested.
            Select Case UserCodeCheckVisibility("RequestPrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RequestPrerequisiteDate_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("RequestPrerequisiteDate")
            If Tip = "" Then Tip = "Tick this box to ask the applicant to enter a date with their pre-requesite question reply"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Flag read and written like the request flags, with False in design mode and when no data is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblExamSession", "ImageExists")>
    Public Property ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ImageExists
            ElseIf Me.LKExamSessionViewModel IsNot Nothing Then
                Return Me.LKExamSessionViewModel.GetValue(Of Boolean)("ImageExists")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' As with every setter here, ItemModel must be set, because the old value is read from
            ' it directly.
            Dim OldValue As Boolean = ItemModel.ImageExists
            If ChangePropertyValue(ItemModel.ImageExists, value, "ImageExists") Then RaisePropertyChanged("ImageExists")
            Me.PropertyModified("ImageExists", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ImageExists_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("ImageExists", Dsc) Then Dsc = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property ImageExists_Visible As Boolean
        Get
            ' Standard shows the field in every mode; only a Hidden override or an unknown value
            ' hides it.
            Select Case UserCodeCheckVisibility("ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ImageExists_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("ImageExists")
            If Tip = "" Then Tip = "Enter ImageExists"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' The abbreviation is chosen in order: a user value from GetAbbrv, then the linked lookup
    ''' row's AbbrvDsc, then one computed from DisplayName. Example: GetAbbrv gives "" and
    ''' LKViewModel is Nothing, so GetAbbreviation(DisplayName) runs on the session's description.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                Dim Abbrv As String = GetAbbrv()
                If Abbrv = "" Then
                    ' When a lookup row is linked, its abbreviation is used as is and DisplayName
                    ' is not consulted.
                    If LKViewModel Is Nothing Then
                        Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        Abbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return Abbrv
            End If
        End Get
    End Property
    ''' <summary>
    ''' The name is chosen in order: a user name from GetDisplayName, then the linked lookup row's
    ''' DisplayName, then ExamSessionDsc. Example: no user name, no lookup row, ExamSessionDsc
    ''' Nothing and an added model gives "Adding New Record"; the same case with a model that was
    ''' not added gives "".
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim Dsc As String = GetDisplayName()
            If Dsc = "" Then
                If LKViewModel Is Nothing Then
                    ' The IIf turns a Nothing description into "", so the empty test on the next
                    ' line covers both.
                    Dsc = CoreFunctions.IIf(Of String)(ExamSessionDsc Is Nothing, "", ExamSessionDsc)
                    ' ItemModel is checked for Nothing before IsAdded is called, and AndAlso stops
                    ' at the first False, so a missing model leaves the name empty instead of
                    ' throwing.
                    If Dsc = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then Dsc = "Adding New Record"
                Else
                    Dsc = LKViewModel.DisplayName
                End If
            End If
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' A positive user width wins; zero or a negative value falls back to 800. Example:
    ''' UserGetFormWidth returns 0, so the width is 800; it returns 950, so the width is 950.
    ''' UserGetFormWidth is called twice when the value is positive.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    ''' <summary>
    ''' Height uses the same rule with a default of 1100: only a positive user value replaces it.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 1100
            End If
        End Get
    End Property
    ''' <summary>
    ''' Typed view of LKViewModel used as the fallback source in the getters above. CType gives
    ''' Nothing when LKViewModel is Nothing and throws InvalidCastException when it holds another
    ''' type.
    ''' </summary>
    Public ReadOnly Property LKExamSessionViewModel As LKExamSessionViewModel
        Get
            Return CType(LKViewModel, LKExamSessionViewModel)
        End Get
    End Property

#End Region 'Properties
#Region "Constructors"

    ''' <summary>
    ''' Parameterless constructor with no body, so no parent links are set and they stay unassigned
    ''' until set elsewhere.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Wires the record into its parents. ParentViewModel defaults to the parent record card unless
    ''' a separate view model is passed.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no ViewModel is given, the record card serves as both ParentRecordCardViewModel and
        ' ParentViewModel.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

#End Region ' Constructors
#Region "Public Methods"
    ''' <summary>
    ''' Fills required lookups for a new exam session with the first entry of each list. Every list
    ''' is checked on its own, so one empty list does not stop the rest. Example: ServiceTypeLK and
    ''' LedgerCodeLK are empty and the other two are filled, so two error messages are shown,
    ''' ExamBoard and VATCode are still set, and False is returned.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim Success As Boolean = True

        If Me.ServiceTypeLK.Count > 0 Then
            ' First takes the first entry in list order, archived or not, because it reads
            ' ServiceTypeLK and not AvailableServiceTypeLK.
            ServiceType = ServiceTypeLK.First.ID
        Else
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Add New ExamSession", "Cannot create ExamSession As no entries In tblServiceType list")
            ' Success is set to False instead of returning at once, so the later lists still get
            ' defaults and each missing list gets its own message.
            Success = False
        End If
        If Me.LedgerCodeLK.Count > 0 Then
            LedgerCode = LedgerCodeLK.First.ID
        Else
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Add New ExamSession", "Cannot create ExamSession As no entries In tblLedgerCode list")
            Success = False
        End If
        If Me.ExamBoardLK.Count > 0 Then
            ExamBoard = ExamBoardLK.First.ID
        Else
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Add New ExamSession", "Cannot create ExamSession As no entries In tblExamBoard list")
            Success = False
        End If
        If Me.VATCodeLK.Count > 0 Then
            VATCode = VATCodeLK.First.ID
        Else
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Add New ExamSession", "Cannot create ExamSession As no entries In tblVATCode list")
            Success = False
        End If

        ' The result is True only when all four lists had at least one entry.
        Return Success
    End Function

    ''' <summary>
    ''' These overrides have empty bodies, so no dependent lists are cleared and no linked tables
    ''' are loaded for this record type.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub
    Protected Overrides Sub LoadLinkedTables()
    End Sub
    ''' <summary>
    ''' Stores the given Guid in ExamSession, so the record's key comes from the caller.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As System.Guid)
        ExamSession = ID
    End Sub

#End Region 'Methods
#Region "Lookup Lists"
    ''' <summary>
    ''' Lookup rows assigned from outside this class. ServiceTypeLK and LedgerCodeLK feed the
    ''' defaults in SetLookupValues, and three of these lists also back the filtered Available lists
    ''' below.
    ''' </summary>
    Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)
    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)

    ' The choices offered: the entries of each list that are not archived, Nothing while the
    ' list is not loaded.

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            ' The null-conditional operator returns Nothing when the source list is unset.
            ' Otherwise each read builds a new filtered list, so changes to the source show on the
            ' next read.
            Return ServiceTypeLK?.Where(Function(x) Not x.Archive).ToList
        End Get
    End Property

    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            ' Archived sections are left out of the choices but stay in ActivitySectionLK, so
            ' records that already refer to them can still resolve.
            Return ActivitySectionLK?.Where(Function(x) Not x.Archive).ToList
        End Get
    End Property

    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            ' Each read filters ActivityLevelLK again; binding to this property returns a new list
            ' object every time it is read.
            Return ActivityLevelLK?.Where(Function(x) Not x.Archive).ToList
        End Get
    End Property
#End Region 'Lookup Lists

End Class
