' Exposes the fields of one DL adjustment record to data-bound UI. Each value property reads from
' and writes to the typed model behind ItemModel, and reads from LKDLAdjustmentViewModel when no
' model is attached. Each setter shown pushes the change into the model, raises change
' notifications, and flags the item, its parent collection and this view model as modified.
' Companion _Label, _Visible and _ToolTip properties consult user overrides before falling back to
' defaults. Optional fields add an _IsChecked toggle that either clears the value or fills it with
' a first choice. Setters re-raise _Visible because visibility in View mode depends on whether the
' value is empty.
Imports System.Net.Http.Headers
Imports System.Threading
Imports System.Threading.Thread
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels.TortenixCoreModernEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports ViewType = Tortenix.Xperios.Shared.DataProxy.ViewType

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

#Region " Code Start "

#Region "SourceType"
    ''' <summary>
    ''' Builds the list of source-type choices as key/display-text pairs from the enum and sorts
    ''' them alphabetically by display text, so the order follows the shown wording rather than the
    ''' enum's numeric order.
    ''' </summary>
    Public ReadOnly Property SourceTypeEnums As IEnumerable(Of KeyValuePair(Of DLAdjustmentModel.SourceTypeEnum, String))
        Get
            return CoreFunctions.GetEnumList(of DLAdjustmentModel.SourceTypeEnum)() _
                                .OrderBy(Function(x) x.Value)
        End Get
    End Property
    ''' <summary>
    ''' Finds the pair whose enum key, as an integer, equals SourceType. If none matches,
    ''' FirstOrDefault yields a default KeyValuePair, whose text part is Nothing, so callers must
    ''' allow for an empty selection.
    ''' </summary>
    Public ReadOnly Property SelectedSourceType As KeyValuePair(Of DLAdjustmentModel.SourceTypeEnum, String)
        Get
            return SourceTypeEnums().Where(Function(x) CInt(x.Key) = SourceType).FirstOrDefault()
        End Get
    End Property
#End Region

#End Region

#Region " ItemModel Expansion "
''' <summary>
''' Typed reference to the corresponding DLAdjustmentModel
''' </summary>
Public Shadows Property ItemModel() As DLAdjustmentModel
Get
    ' Typed view over ItemModelBase. Getting and setting both go through the base reference, so
    ' this property and the base one always refer to the same model object.
    Return Me.ItemModelBase
End Get
Set(ByVal value As DLAdjustmentModel)
    Me.ItemModelBase = value
End Set
End Property
#End Region

#Region "AcademicYear"
    ''' <summary>
    ''' Ties the property to its table and column name for the editor; the other value properties in
    ''' this class carry the same kind of tag.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "AcademicYear")>
Public Property AcademicYear As System.Guid
Get
    ' In design mode a constant is returned so a designer can render the field without any model
    ' or data access.
    If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    ' When no model is attached the value comes from LKDLAdjustmentViewModel by column name; if
    ' that is also absent the getter returns Nothing.
    If Me.ItemModel Is Nothing Then
        If Not (LKDLAdjustmentViewModel Is Nothing) Then Return LKDLAdjustmentViewModel.GetValue(Of System.Guid)("AcademicYear")
        Return Nothing
    End If
    Return Me.ItemModel.AcademicYear
End Get
Set(value As System.Guid)
    ' Without a model there is nowhere to store the value, so the assignment is silently ignored
    ' and no modified flags are set.
    If Me.ItemModel Is Nothing Then Return
    Dim oldValue As System.Guid = Me.ItemModel.AcademicYear
    ' Notifications fire only when ChangePropertyValue reports a change. The companion lookup
    ' property is raised too, so bound selectors show the new choice.
    If Me.ChangePropertyValue(Me.ItemModel.AcademicYear, value, "AcademicYear") Then
        Me.RaisePropertyChanged("AcademicYear")
        Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
    End If
    ' These flags are set even when the value did not change, so assigning the same value still
    ' marks the item, its parent collection (when attached) and this view model as modified.
    Me.ItemModel.MarkAsModified()
    If Me.Attached Then Me.ParentCollection.Modified = True
    Me.Modified = True
    ' Passes the value captured before the change, so PropertyModified can react with both the old
    ' and the current value available.
    Me.PropertyModified("AcademicYear", oldValue, True)
End Set
End Property
Public ReadOnly Property AcademicYear_Label As String
Get
    Dim strLabelDsc = ""
    ' A user-supplied label takes priority; otherwise the language string for the key is used,
    ' with the English text as its default.
    If Me.UserGetLabelDsc("AcademicYear", strLabelDsc) Then Return strLabelDsc
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
End Get
End Property

''' <summary>
''' Maps the user visibility check to a Boolean. Unlike the optional fields below, the Value case
''' here returns true in both view and edit modes.
''' </summary>
Public ReadOnly Property AcademicYear_Visible As Boolean
Get
    Select Case Me.UserCodeCheckVisibility("AcademicYear")
        Case CheckVisibilityEnum.NoCheck
            Return False
        Case CheckVisibilityEnum.Visible
            Return True
        Case CheckVisibilityEnum.Value
            Dim temp = Me.ViewMode
            Return True
        Case Else
            Return False
    End Select
End Get
End Property
''' <summary>
''' Returns the user-defined tooltip text for this field unchanged.
''' </summary>
Public ReadOnly Property AcademicYear_ToolTip() As String
Get
    Dim strToolTip As String = Me.UserDefinedToolTip("AcademicYear")
    If (strToolTip = "") Then
        strToolTip = ""
    End If
    Return strToolTip
End Get
End Property
#End Region

#Region "AcademicYearTerm"
    ''' <summary>
    ''' Nullable field: Nothing means the term is not set, and the _IsChecked toggle below switches
    ''' between set and not set.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "AcademicYearTerm")>
Public Property AcademicYearTerm As System.Nullable(Of System.Guid)
Get
    If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Me.ItemModel Is Nothing Then
        If Not (LKDLAdjustmentViewModel Is Nothing) Then Return LKDLAdjustmentViewModel.GetValue(Of System.Nullable(Of System.Guid))("AcademicYearTerm")
        Return Nothing
    End If
    ' Nothing is returned explicitly when the model holds no term, so callers see Nothing rather
    ' than a default Guid.
    If (Me.ItemModel.AcademicYearTerm Is Nothing) Then Return Nothing
    Return Me.ItemModel.AcademicYearTerm
End Get
Set(value As System.Nullable(Of System.Guid))
    If Me.ItemModel Is Nothing Then Return
    Dim oldValue As System.Nullable(Of System.Guid) = Me.ItemModel.AcademicYearTerm
    If Me.ChangePropertyValue(Me.ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
        Me.RaisePropertyChanged("AcademicYearTerm")
        ' _Visible is raised because in View mode the field hides or shows depending on whether a
        ' value is present.
        Me.RaisePropertyChanged("AcademicYearTerm_Visible")
        Me.RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
    End If
    Me.ItemModel.MarkAsModified()
    If Me.Attached Then Me.ParentCollection.Modified = True
    Me.Modified = True
    Me.PropertyModified("AcademicYearTerm", oldValue, True)
End Set
End Property
Public ReadOnly Property AcademicYearTerm_Label As String
Get
    Dim strLabelDsc = ""
    If Me.UserGetLabelDsc("AcademicYearTerm", strLabelDsc) Then Return strLabelDsc
                Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
End Get
End Property

''' <summary>
''' Check-box binding for the optional term: checked exactly when AcademicYearTerm has a value.
''' </summary>
Public Property AcademicYearTerm_IsChecked As Boolean
Get
    Return (Not (Me.AcademicYearTerm Is Nothing))
End Get
Set(value As Boolean)
    ' Captures the checked state before any change, so PropertyModified receives the prior
    ' Boolean.
    Dim origValue As Boolean = (Not (Me.AcademicYearTerm Is Nothing))
    If (value) Then
        ' With no terms to choose from, the user is told to define one first, and the value stays
        ' as it was, so the box reads back unchecked.
        If (Me.AvailableAcademicYearTermLK.Count = 0) Then
            DisplayMessage($"Select {AcademicYearTerm_Label}", $"No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")
        Else
            ' Checking the box selects the first available term through the lookup property, for
            ' example the top entry of a list of three.
            Me.AcademicYearTerm_AcademicYearTermLK = Me.AvailableAcademicYearTermLK(0)
            Me.RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
        End If
    Else
        ' Unchecking clears the value through the property setter, so the usual modified flags and
        ' notifications apply.
        Me.AcademicYearTerm = Nothing
    End If
    Me.RaisePropertyChanged("AcademicYearTerm_IsChecked")
    Me.RaisePropertyChanged("AcademicYearTerm_Visible")
    ' The toggle itself is reported as a modification, separately from the value change that the
    ' setter already reported.
    Me.PropertyModified("AcademicYearTerm_IsChecked", origValue, True)
End Set
End Property
''' <summary>
''' NoCheck hides the field and Visible shows it. Value shows it in edit modes, and in View mode
''' only when a term is set. Any other result hides it.
''' </summary>
Public ReadOnly Property AcademicYearTerm_Visible As Boolean
Get
    Select Case Me.UserCodeCheckVisibility("AcademicYearTerm")
        Case CheckVisibilityEnum.NoCheck
            Return False
        Case CheckVisibilityEnum.Visible
            Return True
        Case CheckVisibilityEnum.Value
            If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                If (Me.AcademicYearTerm Is Nothing) Then

                    Return False
                End If
                Return True
            End If
            Return True
        Case Else
            Return False
    End Select
End Get
End Property
Public ReadOnly Property AcademicYearTerm_ToolTip() As String
Get
    Dim strToolTip As String = Me.UserDefinedToolTip("AcademicYearTerm")
    If (strToolTip = "") Then
        strToolTip = ""
    End If
    Return strToolTip
End Get
End Property
#End Region

#Region "ActivityRate"
    ''' <summary>
    ''' Optional Guid field with the same get, set and toggle pattern as AcademicYearTerm.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "ActivityRate")>
Public Property ActivityRate As System.Nullable(Of System.Guid)
Get
    If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Me.ItemModel Is Nothing Then
        If Not (LKDLAdjustmentViewModel Is Nothing) Then Return LKDLAdjustmentViewModel.GetValue(Of System.Nullable(Of System.Guid))("ActivityRate")
        Return Nothing
    End If
    If (Me.ItemModel.ActivityRate Is Nothing) Then Return Nothing
    Return Me.ItemModel.ActivityRate
End Get
Set(value As System.Nullable(Of System.Guid))
    ' Ignored without a model; otherwise the setter follows the same change, notify and modified
    ' sequence as the fields above.
    If Me.ItemModel Is Nothing Then Return
    Dim oldValue As System.Nullable(Of System.Guid) = Me.ItemModel.ActivityRate
    If Me.ChangePropertyValue(Me.ItemModel.ActivityRate, value, "ActivityRate") Then
        Me.RaisePropertyChanged("ActivityRate")
        Me.RaisePropertyChanged("ActivityRate_Visible")
        Me.RaisePropertyChanged("ActivityRate_ActivityRateLK")
    End If
    Me.ItemModel.MarkAsModified()
    If Me.Attached Then Me.ParentCollection.Modified = True
    Me.Modified = True
    Me.PropertyModified("ActivityRate", oldValue, True)
End Set
End Property
Public ReadOnly Property ActivityRate_Label As String
Get
    Dim strLabelDsc = ""
    If Me.UserGetLabelDsc("ActivityRate", strLabelDsc) Then Return strLabelDsc
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
End Get
End Property

''' <summary>
''' Checked when a rate is set. Checking it picks the first available rate, and unchecking clears
''' the value.
''' </summary>
Public Property ActivityRate_IsChecked As Boolean
Get
    Return (Not (Me.ActivityRate Is Nothing))
End Get
Set(value As Boolean)
    Dim origValue As Boolean = (Not (Me.ActivityRate Is Nothing))
    If (value) Then
        ' An empty rate list leaves the value unset and shows a message that names this field's
        ' label.
        If (Me.AvailableActivityRateLK.Count = 0) Then
            DisplayMessage($"Select {ActivityRate_Label}", $"No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
        Else
            Me.ActivityRate_ActivityRateLK = Me.AvailableActivityRateLK(0)
            Me.RaisePropertyChanged("ActivityRate_ActivityRateLK")
        End If
    Else
        Me.ActivityRate = Nothing
    End If
    Me.RaisePropertyChanged("ActivityRate_IsChecked")
    Me.RaisePropertyChanged("ActivityRate_Visible")
    Me.PropertyModified("ActivityRate_IsChecked", origValue, True)
End Set
End Property
''' <summary>
''' In View mode an unset rate is hidden; in edit modes the field always shows so a value can be
''' entered.
''' </summary>
Public ReadOnly Property ActivityRate_Visible As Boolean
Get
    Select Case Me.UserCodeCheckVisibility("ActivityRate")
        Case CheckVisibilityEnum.NoCheck
            Return False
        Case CheckVisibilityEnum.Visible
            Return True
        Case CheckVisibilityEnum.Value
            If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                If (Me.ActivityRate Is Nothing) Then

                    Return False
                End If
                Return True
            End If
            Return True
        Case Else
            Return False
    End Select
End Get
End Property
Public ReadOnly Property ActivityRate_ToolTip() As String
Get
    Dim strToolTip As String = Me.UserDefinedToolTip("ActivityRate")
    If (strToolTip = "") Then
        strToolTip = ""
    End If
    Return strToolTip
End Get
End Property
#End Region

#Region "AdjReason"
    ''' <summary>
    ''' Text field whose editor tag also limits input to 1000 characters.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "AdjReason", MaxLength:=1000)>
Public Property AdjReason As System.String
Get
    If (Bootstrapper.IsDesignMode) Then Return "(AdjReason Value)"
    If Me.ItemModel Is Nothing Then
        If Not (LKDLAdjustmentViewModel Is Nothing) Then Return LKDLAdjustmentViewModel.GetValue(Of System.String)("AdjReason")
        Return Nothing
    End If
    Return Me.ItemModel.AdjReason
End Get
Set(value As System.String)
    ' A Nothing assignment is dropped before the model check, so the reason can only be emptied by
    ' assigning an empty string.
    If value Is Nothing Then Return
    If Me.ItemModel Is Nothing Then Return
    Dim oldValue As System.String = Me.ItemModel.AdjReason
    If Me.ChangePropertyValue(Me.ItemModel.AdjReason, value, "AdjReason") Then
        Me.RaisePropertyChanged("AdjReason")
    End If
    Me.ItemModel.MarkAsModified()
    If Me.Attached Then Me.ParentCollection.Modified = True
    Me.Modified = True
    Me.PropertyModified("AdjReason", oldValue, True)
End Set
End Property
Public ReadOnly Property AdjReason_Label As String
Get
    Dim strLabelDsc = ""
    If Me.UserGetLabelDsc("AdjReason", strLabelDsc) Then Return strLabelDsc
                Return XperiosLanguage.GetLanguageString("AdjReason", "Adj Reason")
End Get
End Property

''' <summary>
''' Same visibility rules as the optional fields, with emptiness tested as a string comparison.
''' </summary>
Public ReadOnly Property AdjReason_Visible As Boolean
Get
    Select Case Me.UserCodeCheckVisibility("AdjReason")
        Case CheckVisibilityEnum.NoCheck
            Return False
        Case CheckVisibilityEnum.Visible
            Return True
        Case CheckVisibilityEnum.Value
            If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                ' In Visual Basic, comparing to "" is true for both Nothing and an empty string,
                ' so either one hides the reason in View mode.
                If (Me.AdjReason = "") Then

                    Return False
                End If
                Return True
            End If
            Return True
        Case Else
            Return False
    End Select
End Get
End Property
Public ReadOnly Property AdjReason_ToolTip() As String
Get
    Dim strToolTip As String = Me.UserDefinedToolTip("AdjReason")
    If (strToolTip = "") Then
        strToolTip = ""
    End If
    Return strToolTip
End Get
End Property
#End Region

#Region "AuthorisedBy"
    ''' <summary>
    ''' Optional reference to a user. The companion raised on change is AuthorisedBy_UserLK.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "AuthorisedBy")>
Public Property AuthorisedBy As System.Nullable(Of System.Guid)
Get
    If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Me.ItemModel Is Nothing Then
        If Not (LKDLAdjustmentViewModel Is Nothing) Then Return LKDLAdjustmentViewModel.GetValue(Of System.Nullable(Of System.Guid))("AuthorisedBy")
        Return Nothing
    End If
    If (Me.ItemModel.AuthorisedBy Is Nothing) Then Return Nothing
    Return Me.ItemModel.AuthorisedBy
End Get
Set(value As System.Nullable(Of System.Guid))
    If Me.ItemModel Is Nothing Then Return
    Dim oldValue As System.Nullable(Of System.Guid) = Me.ItemModel.AuthorisedBy
    If Me.ChangePropertyValue(Me.ItemModel.AuthorisedBy, value, "AuthorisedBy") Then
        Me.RaisePropertyChanged("AuthorisedBy")
        Me.RaisePropertyChanged("AuthorisedBy_Visible")
        Me.RaisePropertyChanged("AuthorisedBy_UserLK")
    End If
    Me.ItemModel.MarkAsModified()
    If Me.Attached Then Me.ParentCollection.Modified = True
    Me.Modified = True
    Me.PropertyModified("AuthorisedBy", oldValue, True)
End Set
End Property
Public ReadOnly Property AuthorisedBy_Label As String
Get
    Dim strLabelDsc = ""
    If Me.UserGetLabelDsc("AuthorisedBy", strLabelDsc) Then Return strLabelDsc
                Return XperiosLanguage.GetLanguageString("AuthorisedBy", "Authorised By")
End Get
End Property

''' <summary>
''' Checked when an authorising user is set. Checking it assigns the first entry of AvailableUserLK
''' through AuthorisedBy_UserLK.
''' </summary>
Public Property AuthorisedBy_IsChecked As Boolean
Get
    Return (Not (Me.AuthorisedBy Is Nothing))
End Get
Set(value As Boolean)
    Dim origValue As Boolean = (Not (Me.AuthorisedBy Is Nothing))
    If (value) Then
        ' When no users are available, the message is shown and AuthorisedBy keeps its previous
        ' value.
        If (Me.AvailableUserLK.Count = 0) Then
            DisplayMessage($"Select {AuthorisedBy_Label}", $"No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
        Else
            Me.AuthorisedBy_UserLK = Me.AvailableUserLK(0)
            Me.RaisePropertyChanged("AuthorisedBy_UserLK")
        End If
    Else
        Me.AuthorisedBy = Nothing
    End If
    Me.RaisePropertyChanged("AuthorisedBy_IsChecked")
    Me.RaisePropertyChanged("AuthorisedBy_Visible")
    Me.PropertyModified("AuthorisedBy_IsChecked", origValue, True)
End Set
End Property
''' <summary>
''' In View mode the field is hidden while no authorising user is set.
''' </summary>
Public ReadOnly Property AuthorisedBy_Visible As Boolean
Get
    Select Case Me.UserCodeCheckVisibility("AuthorisedBy")
        Case CheckVisibilityEnum.NoCheck
            Return False
        Case CheckVisibilityEnum.Visible
            Return True
        Case CheckVisibilityEnum.Value
            If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                If (Me.AuthorisedBy Is Nothing) Then

                    Return False
                End If
                Return True
            End If
            Return True
        Case Else
            Return False
    End Select
End Get
End Property
Public ReadOnly Property AuthorisedBy_ToolTip() As String
Get
    Dim strToolTip As String = Me.UserDefinedToolTip("AuthorisedBy")
    If (strToolTip = "") Then
        strToolTip = ""
    End If
    Return strToolTip
End Get
End Property
#End Region

#Region "AuthorisedDate"
''' <summary>
''' Display text for the authorised date. A user-formatted value wins, an unset date gives an empty
''' string, and otherwise the date is formatted.
''' </summary>
Public ReadOnly Property AuthorisedDate_Formatted As String
Get
    Dim userFormat = ""
    If Me.UserGetFormattedValue("AuthorisedDate", userFormat) Then Return userFormat
    If Not Me.AuthorisedDate.HasValue Then Return ""
                ' Uses a two-digit day, abbreviated month name and two-digit year joined by
                ' hyphens, with the month name taken from the current UI culture.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuthorisedDate)
End Get
End Property
    ''' <summary>
    ''' Optional date field. The setter also refreshes the formatted text, so bound labels stay in
    ''' step with the value.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "AuthorisedDate")>
Public Property AuthorisedDate As System.Nullable(Of System.DateTime)
Get
    ' Design mode returns a fixed date so the formatted and visibility properties have something
    ' to render.
    If (Bootstrapper.IsDesignMode) Then Return CDate("01-Jan-2000")
    If Me.ItemModel Is Nothing Then
        If Not (LKDLAdjustmentViewModel Is Nothing) Then Return LKDLAdjustmentViewModel.GetValue(Of System.Nullable(Of System.DateTime))("AuthorisedDate")
        Return Nothing
    End If
    If (Me.ItemModel.AuthorisedDate Is Nothing) Then Return Nothing
    Return Me.ItemModel.AuthorisedDate
End Get
Set(value As System.Nullable(Of System.DateTime))
    ' Ignored without a model. A change raises the value, its formatted text and its visibility.
    If Me.ItemModel Is Nothing Then Return
    Dim oldValue As System.Nullable(Of System.DateTime) = Me.ItemModel.AuthorisedDate
    If Me.ChangePropertyValue(Me.ItemModel.AuthorisedDate, value, "AuthorisedDate") Then
        Me.RaisePropertyChanged("AuthorisedDate")
        Me.RaisePropertyChanged("AuthorisedDate_Formatted")
        Me.RaisePropertyChanged("AuthorisedDate_Visible")
    End If
    Me.ItemModel.MarkAsModified()
    If Me.Attached Then Me.ParentCollection.Modified = True
    Me.Modified = True
    Me.PropertyModified("AuthorisedDate", oldValue, True)
End Set
End Property
Public ReadOnly Property AuthorisedDate_Label As String
Get
    Dim strLabelDsc = ""
    If Me.UserGetLabelDsc("AuthorisedDate", strLabelDsc) Then Return strLabelDsc
                Return XperiosLanguage.GetLanguageString("AuthorisedDate", "Authorised Date")
End Get
End Property

''' <summary>
''' Date toggle: checking it sets today's date instead of picking from a lookup, so it never needs
''' the empty-list message.
''' </summary>
Public Property AuthorisedDate_IsChecked As Boolean
Get
    Return (Not (Me.AuthorisedDate Is Nothing))
End Get
Set(value As Boolean)
    Dim origValue As Boolean = (Not (Me.AuthorisedDate Is Nothing))
    If (value) Then
        ' Date.Now.Date drops the time of day, so the stored value is midnight of the current day.
        Me.AuthorisedDate = Date.Now.Date
    Else
        Me.AuthorisedDate = Nothing
    End If
    Me.RaisePropertyChanged("AuthorisedDate_IsChecked")
    Me.RaisePropertyChanged("AuthorisedDate_Visible")
    Me.PropertyModified("AuthorisedDate_IsChecked", origValue, True)
End Set
End Property
''' <summary>
''' In View mode an unset authorised date is hidden; in edit modes it is always shown.
''' </summary>
Public ReadOnly Property AuthorisedDate_Visible As Boolean
Get
    Select Case Me.UserCodeCheckVisibility("AuthorisedDate")
        Case CheckVisibilityEnum.NoCheck
            Return False
        Case CheckVisibilityEnum.Visible
            Return True
        Case CheckVisibilityEnum.Value
            If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                If (Me.AuthorisedDate Is Nothing) Then

                    Return False
                End If
                Return True
            End If
            Return True
        Case Else
            Return False
    End Select
End Get
End Property
Public ReadOnly Property AuthorisedDate_ToolTip() As String
Get
    Dim strToolTip As String = Me.UserDefinedToolTip("AuthorisedDate")
    If (strToolTip = "") Then
        strToolTip = ""
    End If
    Return strToolTip
End Get
End Property
#End Region

#Region "Bursary1"
    ''' <summary>
    ''' Optional Guid field. Its setter raises Bursary1_BursaryLK and Bursary1_Visible, following
    ''' the same pattern as the other lookup-backed fields.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Bursary1")>
Public Property Bursary1 As System.Nullable(Of System.Guid)
Get
    If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Me.ItemModel Is Nothing Then
        If Not (LKDLAdjustmentViewModel Is Nothing) Then Return LKDLAdjustmentViewModel.GetValue(Of System.Nullable(Of System.Guid))("Bursary1")
        Return Nothing
    End If
    If (Me.ItemModel.Bursary1 Is Nothing) Then Return Nothing
    Return Me.ItemModel.Bursary1
End Get
Set(value As System.Nullable(Of System.Guid))
    If Me.ItemModel Is Nothing Then Return
    Dim oldValue As System.Nullable(Of System.Guid) = Me.ItemModel.Bursary1
    If Me.ChangePropertyValue(Me.ItemModel.Bursary1, value, "Bursary1") Then
        Me.RaisePropertyChanged("Bursary1")
        Me.RaisePropertyChanged("Bursary1_Visible")
        Me.RaisePropertyChanged("Bursary1_BursaryLK")
    End If
    Me.ItemModel.MarkAsModified()
    If Me.Attached Then Me.ParentCollection.Modified = True
    Me.Modified = True
    Me.PropertyModified("Bursary1", oldValue, True)
End Set
End Property
''' <summary>
''' A user label override wins; otherwise the language string for Bursary1 is used, with the English
''' default.
''' </summary>
Public ReadOnly Property Bursary1_Label As String
Get
    Dim strLabelDsc = ""
    If Me.UserGetLabelDsc("Bursary1", strLabelDsc) Then Return strLabelDsc
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
End Get
End Property

#End Region

End Class
