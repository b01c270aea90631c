' Presents one row of a term start date list to bindings over a Diary_SelectTermStartDatesModel.
' Value properties read and write that model. Companion properties build a label, tooltip,
' visibility flag and, for dates, display text, and each asks a user hook before using a built-in
' default. A write runs ChangePropertyValue and raises PropertyChanged when it returns True. It
' then marks the model, the parent collection when Attached, and the row as modified, and calls
' PropertyModified with the old value. The model is assigned after construction, so value getters
' return type defaults and setters drop writes while ItemModel is Nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of the term start date list. Each field wraps a property of
''' Diary_SelectTermStartDatesModel and adds _Label, _ToolTip and _Visible, plus _Formatted for
''' dates. Nullable fields add _IsChecked to switch between empty and a value.
''' </summary>
Public Class Diary_SelectTermStartDatesViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Overloads hides the base member with a typed view of MyBase.ParentListCollection.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As Diary_SelectTermStartDatesViewModelCollection
        Get
            ' No Nothing check is made here. ParentUpdateableViewModel and
            ' ParentContainerViewModel test for it themselves, and each setter reaches it only
            ' when Attached is True.
            Return MyBase.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' This is a typed wrapper over ItemModelBase, so both names read and write the same model.
    ''' </summary>
    Public Overloads Property ItemModel As Diary_SelectTermStartDatesModel
        Get
            ' Before any model is assigned this returns Nothing, which is the case every value
            ' getter and setter below tests for first.
            Return Me.ItemModelBase
        End Get
        Set(value As Diary_SelectTermStartDatesModel)
            ' The design-mode factory at the end assigns through ItemModelBase directly, which
            ' reaches the same model this setter writes.
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' As a plain Guid this value has no _IsChecked toggle, and its visibility never depends on the
    ''' value, only on the user visibility hook.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")> Public Property AcademicYearTerm As Guid
        Get
            ' In design mode the getter returns a fixed value without reading ItemModel, so the
            ' designer needs no model.
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                ' Returning Nothing from a Guid property gives the Guid type's default value
                ' rather than a null reference, so callers always receive a Guid.
                Return Nothing
            Else
                ' The stored Guid is passed through as it is, with no check or substitution.
                Return ItemModel.AcademicYearTerm
            End If
        End Get
        Set(ByVal value As Guid)
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' With no model the set is dropped without notice. The old value is read before
                ' ChangePropertyValue runs so PropertyModified gets the value from before the
                ' write.
                Dim oldValue = ItemModel.AcademicYearTerm
                If Me.ChangePropertyValue(ItemModel.AcademicYearTerm, value) Then
                    ' Only the value is re-raised. AcademicYearTerm has no formatted text, and
                    ' under OrDefault its visibility is True in every view mode, so no companion
                    ' needs refreshing.
                    Me.RaisePropertyChanged(NameOf(AcademicYearTerm))
                End If
                ' The model, the parent collection and this row are flagged modified on every set,
                ' even when ChangePropertyValue reports no change. Only the change notification
                ' depends on its result.
                ItemModel.MarkAsModified()
                ' Only an attached row flags its collection, and a detached row is marked modified
                ' on its own.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified runs last, so its handlers see the model and the row already
                ' marked modified.
                Me.PropertyModified(NameOf(AcademicYearTerm), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label is worked out on every read and nothing here raises PropertyChanged for it, so a
    ''' changed user label shows only when a binding reads it again.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            ' Result is passed to UserGetLabelDsc and returned only when that call returns True.
            ' Otherwise whatever it holds is ignored.
            Dim Result As String = ""
            ' A user-defined label wins. Otherwise the language lookup is keyed by the property
            ' name, with the English text as fallback.
            If UserGetLabelDsc(NameOf(AcademicYearTerm), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(AcademicYearTerm), "Academic Year Term")
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            ' An explicit Hidden or Visible from user code wins. OrDefault falls through to the
            ' view-mode rules, and any other result hides the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(AcademicYearTerm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    ' Both branches return True, so under OrDefault this field shows in every view
                    ' mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' The tooltip is resolved on each read, with no caching and no change notification from this
    ''' class.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            ' The fallback text built below uses the raw property name, not the localised label,
            ' so it does not follow the language lookup.
            Dim Result As String = Me.UserDefinedToolTip(NameOf(AcademicYearTerm))
            ' Because Nothing = "" is True in VB, both a Nothing and an empty user tooltip fall
            ' back to the default prompt.
            If Result = "" Then Result = "Enter AcademicYearTerm"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=50 is carried only in the attribute. The setter below writes strings of any
    ''' length to the model.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)> Public Property AcademicYearTermDsc As String
        Get
            ' The design placeholder is not empty, so when AcademicYearTermDsc_Visible reaches its
            ' Add-mode rule it does not hide the field.
            If IsDesignMode Then Return "(AcademicYearTermDsc Value)"
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                ' With no model this returns Nothing, which the Add-mode rule in
                ' AcademicYearTermDsc_Visible counts as an empty description.
                Return Nothing
            Else
                Return ItemModel.AcademicYearTermDsc
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so this setter cannot set the description to Nothing. An
            ' empty string is still written through.
            If value Is Nothing Then Exit Property
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue can be Nothing when the model held no description, even though this
                ' setter never writes Nothing.
                Dim oldValue = ItemModel.AcademicYearTermDsc
                If Me.ChangePropertyValue(ItemModel.AcademicYearTermDsc, value) Then
                    ' Only AcademicYearTermDsc is re-raised. AcademicYearTermDsc_Visible tests
                    ' this value in Add mode, but it refreshes only when other code raises it or a
                    ' binding reads it again.
                    Me.RaisePropertyChanged(NameOf(AcademicYearTermDsc))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Handlers receive the description as it was before ChangePropertyValue, so they
                ' can compare it with the new value now held by the model.
                Me.PropertyModified(NameOf(AcademicYearTermDsc), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This shares its English fallback with AcademicYearTerm_Label, but the lookup key is this
    ''' property's name, so the two labels can be translated apart.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(AcademicYearTermDsc), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(AcademicYearTermDsc), "Academic Year Term")
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc_Visible As Boolean
        Get
            ' The property name is the key passed to the user hook, the same key this field's
            ' label and tooltip use.
            Select Case Me.UserCodeCheckVisibility(NameOf(AcademicYearTermDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' In VB, Nothing = "" is True, so both a null and an empty description
                            ' hide the field in Add mode.
                            If AcademicYearTermDsc = "" Then Return False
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
    ''' Same rule as the other tooltips: a user tooltip wins unless it is Nothing or empty, and then
    ''' the fixed prompt is used.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(AcademicYearTermDsc))
            If Result = "" Then Result = "Enter AcademicYearTermDsc"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other bound values, VSEditor gets an empty table name here. Because this is a
    ''' Nullable Guid, it has an _IsChecked toggle that is read from HasValue.
    ''' </summary>
    <VSEditor("", "ActivityPlanYear")> Public Property ActivityPlanYear As Nullable(Of Guid)
        Get
            ' The design value has HasValue True, so in design mode ActivityPlanYear_IsChecked
            ' reads True and the Add-mode rule does not hide the field.
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                ' Nothing converts to an empty Nullable(Of Guid) here, so HasValue is False when
                ' no model is assigned.
                Return Nothing
            Else
                ' Both branches hand back the model's state. A set value is returned as it is, and
                ' an unset one comes back as a new empty Nullable, which compares the same.
                If ItemModel.ActivityPlanYear.HasValue Then
                    Return ItemModel.ActivityPlanYear
                Else
                    Return New Nullable(Of Guid)
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue keeps the whole Nullable, so PropertyModified can receive an empty
                ' value when the plan year was unset before this write.
                Dim oldValue = ItemModel.ActivityPlanYear
                If Me.ChangePropertyValue(ItemModel.ActivityPlanYear, value) Then
                    Me.RaisePropertyChanged(NameOf(ActivityPlanYear))
                    ' In Add mode visibility depends on HasValue, so it is re-raised with the
                    ' value.
                    Me.RaisePropertyChanged(NameOf(ActivityPlanYear_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(ActivityPlanYear), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(ActivityPlanYear), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(ActivityPlanYear), "Activity Plan Year")
        End Get
    End Property

    ''' <summary>
    ''' The checked state is never stored. It is read from ActivityPlanYear.HasValue, so any direct
    ''' write to ActivityPlanYear also moves the check box.
    ''' </summary>
    Public Property ActivityPlanYear_IsChecked As Boolean
        Get
            Return ActivityPlanYear.HasValue
        End Get
        Set(value As Boolean)
            ' oldValue here is a Boolean, the HasValue from before the toggle, not the Guid
            ' itself.
            Dim oldValue = ActivityPlanYear.HasValue
            ' Unchecking goes through the ActivityPlanYear setter, which marks the model and
            ' raises its own events first. Checking assigns nothing, so checking an unset plan
            ' year leaves ActivityPlanYear_IsChecked reading False.
            If value <> True Then
                ActivityPlanYear = New Nullable(Of Guid)
            End If
            ' These two events fire on every set, including a check that changed nothing, so bound
            ' controls always re-read the toggle and the visibility.
            Me.RaisePropertyChanged(NameOf(ActivityPlanYear_IsChecked))
            Me.RaisePropertyChanged(NameOf(ActivityPlanYear_Visible))
            ' The report uses the _IsChecked name. It is separate from any ActivityPlanYear report
            ' the setter already made while unchecking.
            Me.PropertyModified(NameOf(ActivityPlanYear_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityPlanYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' For example, after ActivityPlanYear_IsChecked is set to False the
                            ' value is empty. Under OrDefault the field is then hidden in Add mode
                            ' but still shows in every other mode.
                            If ActivityPlanYear.HasValue = False Then Return False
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
    ''' The fallback prompt names the property as it stands, without the spacing used by the label.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(ActivityPlanYear))
            If Result = "" Then Result = "Enter ActivityPlanYear"
            Return Result
        End Get
    End Property

    Public ReadOnly Property FromDate_Formatted As String
        Get
            ' Whenever UserGetFormattedValue returns True its Result is returned unchanged, even
            ' when it is an empty string.
            Dim Result As String = ""
            ' A user-supplied formatted value wins over the built-in pattern.
            If UserGetFormattedValue(NameOf(FromDate), Result) = True Then Return Result
            ' FromDate is a non-nullable Date, so no empty check is needed. For example, 5 March
            ' 2024 gives "05-Mar-24" under an English UI culture. Month names follow
            ' CurrentUICulture, not CurrentCulture.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
        End Get
    End Property

    ''' <summary>
    ''' As a plain Date this property has no _IsChecked toggle. Date.MinValue is the only value
    ''' FromDate_Visible treats as unset.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "FromDate")> Public Property FromDate As Date
        Get
            ' The sample date differs from Date.MinValue, so FromDate_Visible's Add-mode rule does
            ' not hide the field in design mode.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                ' With no model this returns Date.MinValue. FromDate_Visible treats that as unset
                ' in Add mode, and FromDate_Formatted shows it as "01-Jan-01" under an English UI
                ' culture.
                Return Nothing
            Else
                Return ItemModel.FromDate
            End If
        End Get
        Set(ByVal value As Date)
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue is a plain Date and is never empty, so PropertyModified always receives
                ' an actual date for FromDate.
                Dim oldValue = ItemModel.FromDate
                If Me.ChangePropertyValue(ItemModel.FromDate, value) Then
                    Me.RaisePropertyChanged(NameOf(FromDate))
                    ' The formatted text is derived from FromDate, so it is re-raised with it.
                    Me.RaisePropertyChanged(NameOf(FromDate_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(FromDate), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(FromDate), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(FromDate), "From Date")
        End Get
    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(FromDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A FromDate equal to Date.MinValue, including the no-model case,
                            ' hides the field in Add mode, and any other date shows it. The
                            ' FromDate setter raises FromDate_Formatted but not this property.
                            If FromDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(FromDate))
            If Result = "" Then Result = "Enter FromDate"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This is an Integer count with no nullable form, so 0 is the only value the Add-mode
    ''' visibility rule treats as unset.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Sessions")> Public Property Term1Sessions As Integer
        Get
            ' The design value 1 is not 0, so Term1Sessions_Visible does not hide the field in Add
            ' mode when its rule is reached.
            If IsDesignMode Then Return 1
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                ' With no model this returns 0, the same value that hides the field in Add mode.
                Return Nothing
            Else
                Return ItemModel.Term1Sessions
            End If
        End Get
        Set(ByVal value As Integer)
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue is the count from before the write. For example, a change from 3 to 0
                ' reports 3 to PropertyModified.
                Dim oldValue = ItemModel.Term1Sessions
                If Me.ChangePropertyValue(ItemModel.Term1Sessions, value) Then
                    Me.RaisePropertyChanged(NameOf(Term1Sessions))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term1Sessions), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term1Sessions_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term1Sessions), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term1Sessions), "Term 1Sessions")
        End Get
    End Property

    Public ReadOnly Property Term1Sessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term1Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A session count of 0, including the no-model case, hides the field
                            ' in Add mode. The Term1Sessions setter does not re-raise this
                            ' property.
                            If Term1Sessions = 0 Then Return False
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
    ''' The prompt is fixed text and is not passed through the language lookup that the label uses.
    ''' </summary>
    Public ReadOnly Property Term1Sessions_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term1Sessions))
            If Result = "" Then Result = "Enter Term1Sessions"
            Return Result
        End Get
    End Property

    Public ReadOnly Property Term1StartDate_Formatted As String
        Get
            Dim Result As String = ""
            ' As with FromDate, a user-formatted value wins and is returned even when it is empty.
            If UserGetFormattedValue(NameOf(Term1StartDate), Result) = True Then Return Result
            ' Returning "" first keeps an empty start date out of the pattern.
            If Term1StartDate.HasValue = False Then Return ""
            ' The Nullable is boxed as its underlying Date, so the pattern applies as for a plain
            ' Date, for example "05-Mar-24".
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term1StartDate)
        End Get
    End Property

    ''' <summary>
    ''' A Nullable Date whose _IsChecked toggle writes today's date. Term1StartDate_Formatted and
    ''' Term1StartDate_Visible both follow its HasValue.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1StartDate")> Public Property Term1StartDate As Nullable(Of Date)
        Get
            ' The Date from CDate widens to the Nullable return type, so the design value always
            ' has HasValue True.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                ' With no model this is an empty Nullable, so Term1StartDate_Formatted returns ""
                ' and Term1StartDate_IsChecked reads False.
                Return Nothing
            Else
                ' An unset model date comes back as a new empty Nullable, which behaves the same
                ' as the stored one for every HasValue check in this class.
                If ItemModel.Term1StartDate.HasValue Then
                    Return ItemModel.Term1StartDate
                Else
                    Return New Nullable(Of Date)
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue keeps the Nullable. Clearing a set date reports the old date, and
                ' setting a date on an empty field reports an empty value.
                Dim oldValue = ItemModel.Term1StartDate
                If Me.ChangePropertyValue(ItemModel.Term1StartDate, value) Then
                    Me.RaisePropertyChanged(NameOf(Term1StartDate))
                    Me.RaisePropertyChanged(NameOf(Term1StartDate_Formatted))
                    ' In Add mode visibility depends on HasValue, so it is re-raised together with
                    ' the date and its formatted text.
                    Me.RaisePropertyChanged(NameOf(Term1StartDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term1StartDate), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term1StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term1StartDate), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term1StartDate), "Term 1Start Date")
        End Get
    End Property

    Public Property Term1StartDate_IsChecked As Boolean
        Get
            ' Writing a date straight to Term1StartDate therefore also checks the box, and
            ' clearing it unchecks it.
            Return Term1StartDate.HasValue
        End Get
        Set(value As Boolean)
            ' This is captured before the assignment so PropertyModified reports whether a date
            ' existed before the toggle.
            Dim oldValue = Term1StartDate.HasValue
            ' Unchecking with a model attached runs the Term1StartDate setter, so PropertyModified
            ' fires twice. The first call is for Term1StartDate with the old date, and the second
            ' is for Term1StartDate_IsChecked with the old HasValue.
            If value <> True Then
                Term1StartDate = New Nullable(Of Date)
            Else
                ' Checking always writes today's local date at midnight and replaces any date
                ' already set. The Term1StartDate setter marks the model and raises its own events
                ' first, then this property adds its own.
                Term1StartDate = Date.Now.Date
            End If
            ' These events and PropertyModified still fire when no model is attached and the date
            ' set above was dropped.
            Me.RaisePropertyChanged(NameOf(Term1StartDate_IsChecked))
            ' The setter may already have raised Term1StartDate_Visible. Raising it again here
            ' refreshes it even when ChangePropertyValue returned False.
            Me.RaisePropertyChanged(NameOf(Term1StartDate_Visible))
            Me.PropertyModified(NameOf(Term1StartDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Term1StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term1StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' For example, unchecking Term1StartDate_IsChecked empties the date,
                            ' so under OrDefault the field is hidden in Add mode. Checking it
                            ' again writes today's date and shows the field.
                            If Term1StartDate.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1StartDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term1StartDate))
            If Result = "" Then Result = "Enter Term1StartDate"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Term1Sessions: a plain Integer that reads 0 as unset in Add mode, and only the
    ''' value itself is raised on change.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Sessions")> Public Property Term2Sessions As Integer
        Get
            If IsDesignMode Then Return 1
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Term2Sessions
            End If
        End Get
        Set(ByVal value As Integer)
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                Dim oldValue = ItemModel.Term2Sessions
                If Me.ChangePropertyValue(ItemModel.Term2Sessions, value) Then
                    Me.RaisePropertyChanged(NameOf(Term2Sessions))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term2Sessions), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term2Sessions_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term2Sessions), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term2Sessions), "Term 2Sessions")
        End Get
    End Property

    Public ReadOnly Property Term2Sessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term2Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A count of 0, including a row with no model, hides the field in Add
                            ' mode. Any other count, positive or negative, shows it.
                            If Term2Sessions = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term2Sessions_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term2Sessions))
            If Result = "" Then Result = "Enter Term2Sessions"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Same rules as Term1StartDate_Formatted: a user value comes first, an unset date gives "",
    ''' and otherwise the date is written as dd-MMM-yy in the UI culture.
    ''' </summary>
    Public ReadOnly Property Term2StartDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue(NameOf(Term2StartDate), Result) = True Then Return Result
            If Term2StartDate.HasValue = False Then Return ""
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term2StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Works as Term1StartDate does: a Nullable Date held in the model, with Formatted, Visible and
    ''' IsChecked companions that all follow HasValue.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2StartDate")> Public Property Term2StartDate As Nullable(Of Date)
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                If ItemModel.Term2StartDate.HasValue Then
                    Return ItemModel.Term2StartDate
                Else
                    Return New Nullable(Of Date)
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                Dim oldValue = ItemModel.Term2StartDate
                ' A True result raises the value, its display text and its visibility together,
                ' since all three can change when the date changes.
                If Me.ChangePropertyValue(ItemModel.Term2StartDate, value) Then
                    Me.RaisePropertyChanged(NameOf(Term2StartDate))
                    Me.RaisePropertyChanged(NameOf(Term2StartDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(Term2StartDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term2StartDate), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term2StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term2StartDate), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term2StartDate), "Term 2Start Date")
        End Get
    End Property

    Public Property Term2StartDate_IsChecked As Boolean
        Get
            ' Checked means only that a date is present. The date itself is not compared with
            ' today or with any other term.
            Return Term2StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Term2StartDate.HasValue
            If value <> True Then
                Term2StartDate = New Nullable(Of Date)
            Else
                ' This follows the Term1StartDate_IsChecked rules: checking writes today's date
                ' over any existing one, and unchecking clears it.
                Term2StartDate = Date.Now.Date
            End If
            ' Both events fire on every toggle, even when the Term2StartDate setter has already
            ' raised Term2StartDate_Visible.
            Me.RaisePropertyChanged(NameOf(Term2StartDate_IsChecked))
            Me.RaisePropertyChanged(NameOf(Term2StartDate_Visible))
            Me.PropertyModified(NameOf(Term2StartDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Term2StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term2StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' An empty Term2StartDate hides the field in Add mode, and any date at
                            ' all shows it.
                            If Term2StartDate.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term2StartDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term2StartDate))
            If Result = "" Then Result = "Enter Term2StartDate"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Another plain Integer count that follows the Term1Sessions rule: 0 reads as unset in Add
    ''' mode.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Sessions")> Public Property Term3Sessions As Integer
        Get
            If IsDesignMode Then Return 1
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Term3Sessions
            End If
        End Get
        Set(ByVal value As Integer)
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue gives PropertyModified the count from before the write. For example, a
                ' change from 2 to 4 reports 2.
                Dim oldValue = ItemModel.Term3Sessions
                If Me.ChangePropertyValue(ItemModel.Term3Sessions, value) Then
                    Me.RaisePropertyChanged(NameOf(Term3Sessions))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term3Sessions), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term3Sessions_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term3Sessions), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term3Sessions), "Term 3Sessions")
        End Get
    End Property

    Public ReadOnly Property Term3Sessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term3Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A new row whose Term3Sessions is still 0 stays hidden in Add mode
                            ' until a non-zero count is stored and the binding reads visibility
                            ' again.
                            If Term3Sessions = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term3Sessions_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term3Sessions))
            If Result = "" Then Result = "Enter Term3Sessions"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The pattern gives a two-digit day, the UI culture's abbreviated month name and a two-digit
    ''' year, separated by hyphens. An unset Term3StartDate gives "".
    ''' </summary>
    Public ReadOnly Property Term3StartDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue(NameOf(Term3StartDate), Result) = True Then Return Result
            If Term3StartDate.HasValue = False Then Return ""
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term3StartDate)
        End Get
    End Property

    ''' <summary>
    ''' A Nullable Date with the same getter and setter pattern as the other term start dates.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3StartDate")> Public Property Term3StartDate As Nullable(Of Date)
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                If ItemModel.Term3StartDate.HasValue Then
                    Return ItemModel.Term3StartDate
                Else
                    Return New Nullable(Of Date)
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                Dim oldValue = ItemModel.Term3StartDate
                If Me.ChangePropertyValue(ItemModel.Term3StartDate, value) Then
                    Me.RaisePropertyChanged(NameOf(Term3StartDate))
                    Me.RaisePropertyChanged(NameOf(Term3StartDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(Term3StartDate_Visible))
                End If
                ' The model is marked modified even when ChangePropertyValue returned False and no
                ' events were raised above.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term3StartDate), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term3StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term3StartDate), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term3StartDate), "Term 3Start Date")
        End Get
    End Property

    ''' <summary>
    ''' As with the other start-date toggles, the state is derived from Term3StartDate.HasValue and
    ''' is not stored separately.
    ''' </summary>
    Public Property Term3StartDate_IsChecked As Boolean
        Get
            Return Term3StartDate.HasValue
        End Get
        Set(value As Boolean)
            ' The old HasValue is captured before either branch writes, so PropertyModified for
            ' the toggle reports the state from before the click.
            Dim oldValue = Term3StartDate.HasValue
            If value <> True Then
                Term3StartDate = New Nullable(Of Date)
            Else
                ' This follows the Term1StartDate_IsChecked rules: checking writes today's date
                ' over any existing one, and unchecking clears it.
                Term3StartDate = Date.Now.Date
            End If
            Me.RaisePropertyChanged(NameOf(Term3StartDate_IsChecked))
            Me.RaisePropertyChanged(NameOf(Term3StartDate_Visible))
            Me.PropertyModified(NameOf(Term3StartDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Term3StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term3StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' An empty Term3StartDate hides the field in Add mode, and any stored
                            ' date shows it.
                            If Term3StartDate.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term3StartDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term3StartDate))
            If Result = "" Then Result = "Enter Term3StartDate"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' A plain Integer count, handled exactly like the other TermNSessions properties.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Sessions")> Public Property Term4Sessions As Integer
        Get
            If IsDesignMode Then Return 1
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Term4Sessions
            End If
        End Get
        Set(ByVal value As Integer)
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue is a plain Integer, so a row whose model held 0 reports 0 as the old
                ' count.
                Dim oldValue = ItemModel.Term4Sessions
                If Me.ChangePropertyValue(ItemModel.Term4Sessions, value) Then
                    Me.RaisePropertyChanged(NameOf(Term4Sessions))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term4Sessions), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term4Sessions_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term4Sessions), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term4Sessions), "Term 4Sessions")
        End Get
    End Property

    Public ReadOnly Property Term4Sessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term4Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' 0 is the only count that hides the field under the Add-mode rule.
                            If Term4Sessions = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4Sessions_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term4Sessions))
            If Result = "" Then Result = "Enter Term4Sessions"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' A user-formatted value takes precedence, and only then is the empty check or the built-in
    ''' pattern applied.
    ''' </summary>
    Public ReadOnly Property Term4StartDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue(NameOf(Term4StartDate), Result) = True Then Return Result
            If Term4StartDate.HasValue = False Then Return ""
            ' The culture comes from the calling thread's CurrentUICulture, so the month
            ' abbreviation depends on the thread that reads this property.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term4StartDate)
        End Get
    End Property

    ''' <summary>
    ''' A Nullable Date stored in the model, with companions that follow its HasValue in the same
    ''' way as the other term start dates.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4StartDate")> Public Property Term4StartDate As Nullable(Of Date)
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                If ItemModel.Term4StartDate.HasValue Then
                    Return ItemModel.Term4StartDate
                Else
                    Return New Nullable(Of Date)
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                Dim oldValue = ItemModel.Term4StartDate
                ' When ChangePropertyValue returns True, the date, its display text and its
                ' visibility are raised together.
                If Me.ChangePropertyValue(ItemModel.Term4StartDate, value) Then
                    Me.RaisePropertyChanged(NameOf(Term4StartDate))
                    Me.RaisePropertyChanged(NameOf(Term4StartDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(Term4StartDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term4StartDate), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term4StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term4StartDate), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term4StartDate), "Term 4Start Date")
        End Get
    End Property

    ''' <summary>
    ''' The box reads checked exactly when Term4StartDate holds a date.
    ''' </summary>
    Public Property Term4StartDate_IsChecked As Boolean
        Get
            Return Term4StartDate.HasValue
        End Get
        Set(value As Boolean)
            ' This is the Boolean state from before the toggle, not the date.
            Dim oldValue = Term4StartDate.HasValue
            If value <> True Then
                Term4StartDate = New Nullable(Of Date)
            Else
                ' This follows the Term1StartDate_IsChecked rules: checking writes today's date
                ' over any existing one, and unchecking clears it.
                Term4StartDate = Date.Now.Date
            End If
            ' These events and PropertyModified run after the Term4StartDate setter has finished
            ' its own notifications.
            Me.RaisePropertyChanged(NameOf(Term4StartDate_IsChecked))
            Me.RaisePropertyChanged(NameOf(Term4StartDate_Visible))
            Me.PropertyModified(NameOf(Term4StartDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Term4StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term4StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' An unset Term4StartDate hides the field only in Add mode and only
                            ' under OrDefault.
                            If Term4StartDate.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4StartDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term4StartDate))
            If Result = "" Then Result = "Enter Term4StartDate"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' A plain Integer count, following the same 0-is-unset rule as the other session counts.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term5Sessions")> Public Property Term5Sessions As Integer
        Get
            If IsDesignMode Then Return 1
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Term5Sessions
            End If
        End Get
        Set(ByVal value As Integer)
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                Dim oldValue = ItemModel.Term5Sessions
                If Me.ChangePropertyValue(ItemModel.Term5Sessions, value) Then
                    Me.RaisePropertyChanged(NameOf(Term5Sessions))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term5Sessions), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term5Sessions_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term5Sessions), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term5Sessions), "Term 5Sessions")
        End Get
    End Property

    Public ReadOnly Property Term5Sessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term5Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Under OrDefault in Add mode a count of 0 hides the field, and any
                            ' other value shows it.
                            If Term5Sessions = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term5Sessions_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term5Sessions))
            If Result = "" Then Result = "Enter Term5Sessions"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Resolution order: a user-formatted value first, then "" for an empty date, then the built-in
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property Term5StartDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue(NameOf(Term5StartDate), Result) = True Then Return Result
            ' Returning "" here also covers a row with no model, whose Term5StartDate is an empty
            ' Nullable.
            If Term5StartDate.HasValue = False Then Return ""
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term5StartDate)
        End Get
    End Property

    ''' <summary>
    ''' A Nullable Date kept in the model, handled like the other term start dates.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term5StartDate")> Public Property Term5StartDate As Nullable(Of Date)
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                If ItemModel.Term5StartDate.HasValue Then
                    Return ItemModel.Term5StartDate
                Else
                    Return New Nullable(Of Date)
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                Dim oldValue = ItemModel.Term5StartDate
                ' A True result raises the value, its formatted text and its visibility, all of
                ' which are derived from this date.
                If Me.ChangePropertyValue(ItemModel.Term5StartDate, value) Then
                    Me.RaisePropertyChanged(NameOf(Term5StartDate))
                    Me.RaisePropertyChanged(NameOf(Term5StartDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(Term5StartDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term5StartDate), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term5StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term5StartDate), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term5StartDate), "Term 5Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Read-only derivation from HasValue, so the toggle and the date can never disagree.
    ''' </summary>
    Public Property Term5StartDate_IsChecked As Boolean
        Get
            Return Term5StartDate.HasValue
        End Get
        Set(value As Boolean)
            ' The state from before the toggle is kept so that PropertyModified can report the
            ' transition.
            Dim oldValue = Term5StartDate.HasValue
            If value <> True Then
                Term5StartDate = New Nullable(Of Date)
            Else
                ' This follows the Term1StartDate_IsChecked rules: checking writes today's date
                ' over any existing one, and unchecking clears it.
                Term5StartDate = Date.Now.Date
            End If
            Me.RaisePropertyChanged(NameOf(Term5StartDate_IsChecked))
            Me.RaisePropertyChanged(NameOf(Term5StartDate_Visible))
            Me.PropertyModified(NameOf(Term5StartDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Term5StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term5StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' An empty Term5StartDate hides the field in Add mode under OrDefault,
                            ' and any date shows it.
                            If Term5StartDate.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term5StartDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term5StartDate))
            If Result = "" Then Result = "Enter Term5StartDate"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The last of the per-term session counts, with the same 0-is-unset rule in Add mode.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6Sessions")> Public Property Term6Sessions As Integer
        Get
            If IsDesignMode Then Return 1
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Term6Sessions
            End If
        End Get
        Set(ByVal value As Integer)
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                Dim oldValue = ItemModel.Term6Sessions
                If Me.ChangePropertyValue(ItemModel.Term6Sessions, value) Then
                    Me.RaisePropertyChanged(NameOf(Term6Sessions))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term6Sessions), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term6Sessions_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term6Sessions), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term6Sessions), "Term 6Sessions")
        End Get
    End Property

    Public ReadOnly Property Term6Sessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term6Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A count of 0 hides the field in Add mode, and any other count shows
                            ' it.
                            If Term6Sessions = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6Sessions_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term6Sessions))
            If Result = "" Then Result = "Enter Term6Sessions"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Same resolution order as the other start-date texts: a user value, then "" when unset, then
    ''' dd-MMM-yy in the UI culture.
    ''' </summary>
    Public ReadOnly Property Term6StartDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue(NameOf(Term6StartDate), Result) = True Then Return Result
            If Term6StartDate.HasValue = False Then Return ""
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term6StartDate)
        End Get
    End Property

    ''' <summary>
    ''' A Nullable Date with the same model-backed getter and setter as the other term start dates.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6StartDate")> Public Property Term6StartDate As Nullable(Of Date)
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                If ItemModel.Term6StartDate.HasValue Then
                    Return ItemModel.Term6StartDate
                Else
                    Return New Nullable(Of Date)
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                Dim oldValue = ItemModel.Term6StartDate
                ' All three dependent notifications fire only when ChangePropertyValue returns
                ' True.
                If Me.ChangePropertyValue(ItemModel.Term6StartDate, value) Then
                    Me.RaisePropertyChanged(NameOf(Term6StartDate))
                    Me.RaisePropertyChanged(NameOf(Term6StartDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(Term6StartDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(Term6StartDate), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term6StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Term6StartDate), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(Term6StartDate), "Term 6Start Date")
        End Get
    End Property

    ''' <summary>
    ''' The check state mirrors Term6StartDate.HasValue, so writing or clearing the date moves it
    ''' too.
    ''' </summary>
    Public Property Term6StartDate_IsChecked As Boolean
        Get
            Return Term6StartDate.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the write, so the toggle's PropertyModified call gets the HasValue
            ' from before the click.
            Dim oldValue = Term6StartDate.HasValue
            If value <> True Then
                Term6StartDate = New Nullable(Of Date)
            Else
                ' This follows the Term1StartDate_IsChecked rules: checking writes today's date
                ' over any existing one, and unchecking clears it.
                Term6StartDate = Date.Now.Date
            End If
            Me.RaisePropertyChanged(NameOf(Term6StartDate_IsChecked))
            Me.RaisePropertyChanged(NameOf(Term6StartDate_Visible))
            Me.PropertyModified(NameOf(Term6StartDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Term6StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Term6StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' An empty Term6StartDate hides the field in Add mode, and any date
                            ' shows it.
                            If Term6StartDate.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6StartDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Term6StartDate))
            If Result = "" Then Result = "Enter Term6StartDate"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' VSEditor names #tmpTerms for TermNo and TermStarted. Because TermNo is a Nullable Integer,
    ''' its Add-mode visibility can tell an empty value apart from 0.
    ''' </summary>
    <VSEditor("#tmpTerms", "TermNo")> Public Property TermNo As Nullable(Of Integer)
        Get
            ' The design value 1 has a value and is not 0, so in design mode TermNo_IsChecked
            ' reads True and the Add-mode rule shows the field.
            If IsDesignMode Then Return 1
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                If ItemModel.TermNo.HasValue Then
                    Return ItemModel.TermNo
                Else
                    Return New Nullable(Of Integer)
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue may be an empty Nullable when TermNo had no value before this write.
                Dim oldValue = ItemModel.TermNo
                If Me.ChangePropertyValue(ItemModel.TermNo, value) Then
                    Me.RaisePropertyChanged(NameOf(TermNo))
                    ' TermNo_Visible depends on the value in Add mode, so it is re-raised with it.
                    Me.RaisePropertyChanged(NameOf(TermNo_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(TermNo), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TermNo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(TermNo), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(TermNo), "Term No")
        End Get
    End Property

    Public Property TermNo_IsChecked As Boolean
        Get
            ' This reflects only whether TermNo has a value, so a stored 0 still reads as checked.
            Return TermNo.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = TermNo.HasValue
            ' Only unchecking changes the value. Checking an empty TermNo leaves it null, so the
            ' getter still reads False after the set.
            If value <> True Then TermNo = New Nullable(Of Integer)
            ' Both events and PropertyModified still run when checking changed nothing, so
            ' bindings re-read TermNo_IsChecked and find it unchanged.
            Me.RaisePropertyChanged(NameOf(TermNo_IsChecked))
            Me.RaisePropertyChanged(NameOf(TermNo_Visible))
            Me.PropertyModified(NameOf(TermNo_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TermNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(TermNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Dim TestValue = TermNo
                            ' A null TermNo makes "TestValue = 0" evaluate to Nothing, and the If
                            ' operator treats Nothing as False. So in Add mode only an explicit 0
                            ' hides the field, and an empty TermNo stays visible.
                            If If(TestValue = 0, True, False) = True Then Return False
                            ' For example, a TermNo of 3 makes TestValue = 0 False and the field
                            ' shows. A TermNo of 0 makes it True and hides the field, and an empty
                            ' TermNo shows it.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TermNo_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(TermNo))
            If Result = "" Then Result = "Enter TermNo"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Same shape as TermNo: a Nullable Integer whose _IsChecked toggle only clears, and whose
    ''' Add-mode rule hides only an explicit 0.
    ''' </summary>
    <VSEditor("#tmpTerms", "TermStarted")> Public Property TermStarted As Nullable(Of Integer)
        Get
            ' Design mode returns 1, so the field reads checked and shows under the Add-mode rule.
            If IsDesignMode Then Return 1
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                If ItemModel.TermStarted.HasValue Then
                    Return ItemModel.TermStarted
                Else
                    Return New Nullable(Of Integer)
                End If
            End If
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue keeps the Nullable, so clearing TermStarted through its toggle reports
                ' the number it held before.
                Dim oldValue = ItemModel.TermStarted
                If Me.ChangePropertyValue(ItemModel.TermStarted, value) Then
                    Me.RaisePropertyChanged(NameOf(TermStarted))
                    ' TermStarted_Visible depends on the value in Add mode, so it is re-raised
                    ' with it.
                    Me.RaisePropertyChanged(NameOf(TermStarted_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(TermStarted), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TermStarted_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(TermStarted), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(TermStarted), "Term Started")
        End Get
    End Property

    Public Property TermStarted_IsChecked As Boolean
        Get
            ' This reflects only whether TermStarted has a value, so a stored 0 still reads as
            ' checked.
            Return TermStarted.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = TermStarted.HasValue
            ' As with TermNo_IsChecked, checking does not assign a value, and only unchecking
            ' clears TermStarted.
            If value <> True Then TermStarted = New Nullable(Of Integer)
            Me.RaisePropertyChanged(NameOf(TermStarted_IsChecked))
            Me.RaisePropertyChanged(NameOf(TermStarted_Visible))
            Me.PropertyModified(NameOf(TermStarted_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TermStarted_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(TermStarted))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Dim TestValue = TermStarted
                            ' This works as TermNo_Visible does. A null TermStarted compares to
                            ' Nothing and stays visible in Add mode, and only a value of 0 hides
                            ' it.
                            If If(TestValue = 0, True, False) = True Then Return False
                            ' For example, a TermStarted of 1 shows the field in Add mode, 0 hides
                            ' it, and an empty value shows it.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TermStarted_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(TermStarted))
            If Result = "" Then Result = "Enter TermStarted"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' A user-formatted value is checked first and returned even if it is empty. Only then is the
    ''' built-in pattern used.
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue(NameOf(ToDate), Result) = True Then Return Result
            ' This uses the same pattern as FromDate_Formatted, and a row with no model shows
            ' Date.MinValue.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
        End Get
    End Property

    ''' <summary>
    ''' A plain Date bound like FromDate. Date.MinValue is its only unset marker, and it has no
    ''' _IsChecked toggle.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "ToDate")> Public Property ToDate As Date
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Return the value from the Model.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.ToDate
            End If
        End Get
        Set(ByVal value As Date)
            ' Set the Value in the Model
            If ItemModel Is Nothing Then
            Else
                ' oldValue is always a real Date, so PropertyModified never receives an empty
                ' value for ToDate.
                Dim oldValue = ItemModel.ToDate
                If Me.ChangePropertyValue(ItemModel.ToDate, value) Then
                    Me.RaisePropertyChanged(NameOf(ToDate))
                    ' The formatted text is derived from ToDate, so it is re-raised with it.
                    Me.RaisePropertyChanged(NameOf(ToDate_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(ToDate), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ToDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(ToDate), Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString(NameOf(ToDate), "To Date")
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ToDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OrDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' ToDate uses the same Date.MinValue rule as FromDate, so a row with
                            ' no model is hidden in Add mode.
                            If ToDate = Date.MinValue Then Return False
                            ' Any date other than Date.MinValue shows the field in Add mode. The
                            ' ToDate setter raises ToDate_Formatted but not this property.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(ToDate))
            If Result = "" Then Result = "Enter ToDate"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Both parent accessors reach their target only through ParentCollection, so a row built
    ''' without a collection reports no parent view models.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' This returns Nothing instead of failing when no collection is set, as in design
            ' mode.
            If ParentCollection Is Nothing Then Return Nothing
            ' The collection's value is forwarded unchanged, including Nothing.
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' This returns Nothing instead of failing when no collection is set, as in design
            ' mode.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Outside design mode the row is bound to ParentCollection and, when Attach is True, added to
    ''' its VmList, so ParentCollection must then be non-null. In design mode no parent is wired and
    ''' nothing is added.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectTermStartDatesViewModelCollection, Attach As Boolean)

        ' In design mode the ParentCollection argument is ignored entirely, and neither
        ' ParentListCollection nor Attached is assigned here.
        If IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            ' Attached is set before the row joins VmList. Every setter reads it to decide whether
            ' to flag the collection.
            Me.Attached = Attach
            ' A row created with Attach True is already listed in VmList before
            ' InitialiseViewModel runs.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "Diary_SelectTermStartDatess"
        ' Initialisation runs after ItemTypeDsc is set but before any model is assigned, so it
        ' cannot rely on ItemModel.
        Me.InitialiseViewModel()
        ' DefineMenuToolBar is the last constructor step in both design and normal mode.
        Me.DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Each read of this shared property builds a new row, collection and model, so no two callers
    ''' share an instance.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectTermStartDatesViewModel_DesignMode As Diary_SelectTermStartDatesViewModel
        Get
            ' Attach is True here, but the constructor skips attaching in design mode, so this row
            ' never joins the new collection there.
            Dim VM As New Diary_SelectTermStartDatesViewModel(New Diary_SelectTermStartDatesViewModelCollection, True)
            ' The model comes from its parameterless constructor. When IsDesignMode is True, the
            ' value getters return their sample values before reading it.
            Dim Model As Diary_SelectTermStartDatesModel = New Diary_SelectTermStartDatesModel()
            ' The model is assigned after construction, so InitialiseViewModel and
            ' DefineMenuToolBar ran with no model.
            VM.ItemModelBase = Model
            ' The returned row has its model set, but in design mode no parent collection was
            ' wired by the constructor.
            Return VM
        End Get
    End Property

End Class
