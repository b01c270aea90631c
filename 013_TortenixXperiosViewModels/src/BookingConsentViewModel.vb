' Presents one booking-consent record to a data-bound UI. Every column of BookingConsentModel gets
' a bindable property with _Label, _ToolTip and _Visible companions, plus _IsChecked for nullable
' columns and _Formatted for dates. Setters write through ItemModel, raise change notifications
' for the value and the companions that depend on it, and mark the model, this item and (when
' attached) the parent collection as modified. A long run of read-only RequestConnectionID_
' properties reads fields from the selected request-connection lookup entry. The async methods
' load the record through BookingConsentProxy, loading lookups first for an item with no parent
' collection, and save it between user-code hooks. LoadLookupsAsync fills the request-connection
' list that AvailableRequestConnectionLK and RequestConnectionID_IsChecked draw on.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class BookingConsentViewModel
    Inherits ListModifyItemBaseViewModel

' Parent collection property
Public ReadOnly Property ParentCollection() As BookingConsentViewModelCollection
Get
' The constructor stores the collection in ParentListCollection. DirectCast throws if some other
' collection type was stored there, and it yields Nothing for a standalone item. RootViewModel and
' RequestConnectionLK both branch on that Nothing.
Return DirectCast(MyBase.ParentListCollection, BookingConsentViewModelCollection)
End Get
End Property

' Data Model property
Public Shadows Property ItemModel() As BookingConsentModel
Get
' This is a typed view of the base model slot. Shadows hides the base member of the same name, so
' bindings see the BookingConsentModel columns. When this returns Nothing, every column getter
' below returns a default and every setter returns without doing anything.
Return DirectCast(MyBase.ItemModelBase, BookingConsentModel)
End Get
Set(ByVal value As BookingConsentModel)
' Assigning a model only replaces the base slot. It raises no notifications and leaves Modified
' untouched, which is why GetItemAsync resets Modified on its own after loading.
MyBase.ItemModelBase = value
End Set
End Property

    ''' <summary>
    ''' VSEditor binds this property to column BookingConsent of tblBookingConsent. Every bound
    ''' column below carries the same attribute with its own table and column names.
    ''' </summary>
    <VSEditor("tblBookingConsent", "BookingConsent")>
Public Property BookingConsent() As Guid
Get
' In the designer no model exists, so a fixed Guid is returned and bound controls can still
' render.
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
' The property type is a non-nullable Guid, so Nothing here becomes Guid's default value rather
' than an empty nullable.
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.BookingConsent
End Get
Set(ByVal value As Guid)
' Writes are dropped without notice while no model is loaded, so setting a value before
' GetItemAsync has run has no effect.
If ItemModel Is Nothing Then Return
' The old value is captured before ChangePropertyValue runs, so PropertyModified below receives
' what the field held before this assignment.
Dim oldValue = ItemModel.BookingConsent
' Only the change notification depends on ChangePropertyValue's result. The bookkeeping that
' follows runs on every call, even when the new value equals the old one.
If ChangePropertyValue(ItemModel.BookingConsent, value, "BookingConsent") Then
RaisePropertyChanged("BookingConsent")
End If
' Three levels of dirty state are set: the model first, then the parent collection if this item is
' attached, then this view model.
ItemModel.MarkAsModified()
' The Attached guard matches the constructor, which adds only attached items to the collection's
' VmList. A detached item leaves the collection's flag alone.
If Attached Then ParentCollection.Modified = True
Modified = True
' Called last, with the column name and the old value captured before the change.
PropertyModified(Of Guid)("BookingConsent", oldValue)
End Set
End Property
Public ReadOnly Property BookingConsent_Label() As String
Get
' Result starts empty. If UserGetLabelDsc returns True, Result is kept as it stands after that
' call. Otherwise the language table is queried under key BookingConsent, with Booking Consent as
' the default text.
Dim Result As String = ""
If Not UserGetLabelDsc("BookingConsent", Result) Then
Result = XperiosLanguage.GetLanguageString("BookingConsent", "Booking Consent")
End If
Return Result
End Get
End Property
Public ReadOnly Property BookingConsent_Visible() As Boolean
Get
' Visibility resolves in two stages. An explicit Hide or Show from UserCodeCheckVisibility wins
' outright, and only Notspecified falls through to the view-mode rule. For this column every view
' mode shows the field, so the result is True unless user code hides it.
Select Case UserCodeCheckVisibility("BookingConsent")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
' Reached only when UserCodeCheckVisibility returns a value other than the three handled cases.
' Such a value hides the field.
Return False
End Get
End Property
Public ReadOnly Property BookingConsent_ToolTip() As String
Get
' A non-empty user-defined tooltip is returned unchanged. An empty one falls back to the language
' entry keyed with the _ToolTip suffix.
Dim Result As String = UserDefinedToolTip("BookingConsent")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("BookingConsent_ToolTip", "Enter Booking Consent")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "BookingID")>
Public Property BookingID() As System.Nullable(Of Guid)
Get
' The designer path returns a fixed Guid, wrapped in the Nullable(Of Guid) return type.
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
' Unlike BookingConsent, this property is nullable, so a missing model gives an empty value rather
' than a default Guid.
If ItemModel Is Nothing Then
Return Nothing
End If
' Both branches return a Nullable(Of Guid), either filled or empty. An absent ID is never turned
' into a Guid value, and BookingID_IsChecked and BookingID_Visible rely on that emptiness.
If ItemModel.BookingID.HasValue Then
Return ItemModel.BookingID
Else
Return Nothing
End If
End Get
Set(ByVal value As System.Nullable(Of Guid))
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.BookingID
' A real change also refreshes BookingID_Visible and BookingID_BookingIDLK. In Edit mode,
' visibility depends on whether BookingID holds a value.
If ChangePropertyValue(ItemModel.BookingID, value, "BookingID") Then
RaisePropertyChanged("BookingID")
RaisePropertyChanged("BookingID_Visible")
RaisePropertyChanged("BookingID_BookingIDLK")
End If
' As with every column setter, the dirty flags and PropertyModified run even when
' ChangePropertyValue reported no change.
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of System.Nullable(Of Guid))("BookingID", oldValue)
End Set
End Property
Public ReadOnly Property BookingID_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("BookingID", Result) Then
Result = XperiosLanguage.GetLanguageString("BookingID", "Booking ID")
End If
Return Result
End Get
End Property
''' <summary>
''' The checkbox state is not stored. The getter returns True exactly when BookingID holds a value.
''' </summary>
Public Property BookingID_IsChecked() As Boolean
Get
    Dim O = BookingID
    Return O.HasValue
End Get
Set(value As Boolean)
    Dim OldValue As Boolean
    Dim O = BookingID
    OldValue = O.HasValue
    ' Unchecking clears BookingID through its own setter, so the model write, dirty flags and
    ' PropertyModified for BookingID all run. Checking assigns nothing, so True over an empty ID
    ' still reads back False.
    If Not value   Then
        BookingID = Nothing
    Else
    End If
    ' The checkbox and visibility notifications are raised whether or not anything changed.
    RaisePropertyChanged("BookingID_IsChecked")
    RaisePropertyChanged("BookingID_Visible")
    ' OldValue is the HasValue state read before the assignment. Example: unchecking a filled ID
    ' reports True as the old value.
    PropertyModified(Of Boolean)("BookingID_IsChecked",  OldValue )
End Set
End Property


''' <summary>
''' Same two-stage rule as BookingConsent_Visible, but in Edit mode the field is shown only while it
''' holds a value.
''' </summary>
Public ReadOnly Property BookingID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("BookingID")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Example: Notspecified in Edit mode with BookingID Nothing gives False, and with a
			' value gives True. Notspecified in any other view mode gives True regardless of the
			' value.
			If BookingID Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property BookingID_ToolTip() As String
Get
' BookingID's user-defined tooltip is looked up by column name. If it is empty, the language key
' BookingID_ToolTip is used.
Dim Result As String = UserDefinedToolTip("BookingID")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("BookingID_ToolTip", "Enter Booking ID")
Return Result
End Get
End Property
    ''' <summary>
    ''' BookingPupil follows the BookingID pattern: nullable, cleared through its _IsChecked
    ''' property, and hidden in Edit mode while empty.
    ''' </summary>
    <VSEditor("tblBookingConsent", "BookingPupil")>
Public Property BookingPupil() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
If ItemModel Is Nothing Then
Return Nothing
End If
' An empty model value comes back as an empty Nullable(Of Guid), which BookingPupil_IsChecked
' reads as False.
If ItemModel.BookingPupil.HasValue Then
Return ItemModel.BookingPupil
Else
Return Nothing
End If
End Get
Set(ByVal value As System.Nullable(Of Guid))
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.BookingPupil
' A change notifies the value, BookingPupil_Visible and BookingPupil_BookingPupilLK together,
' because visibility in Edit mode depends on the value.
If ChangePropertyValue(ItemModel.BookingPupil, value, "BookingPupil") Then
RaisePropertyChanged("BookingPupil")
RaisePropertyChanged("BookingPupil_Visible")
RaisePropertyChanged("BookingPupil_BookingPupilLK")
End If
ItemModel.MarkAsModified()
' The parent collection is flagged only when this item is attached to it.
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of System.Nullable(Of Guid))("BookingPupil", oldValue)
End Set
End Property
Public ReadOnly Property BookingPupil_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("BookingPupil", Result) Then
Result = XperiosLanguage.GetLanguageString("BookingPupil", "Booking Pupil")
End If
Return Result
End Get
End Property
''' <summary>
''' This reflects whether a pupil is set. It reads BookingPupil, not the model directly, so the
''' designer's fixed Guid reads as checked.
''' </summary>
Public Property BookingPupil_IsChecked() As Boolean
Get
    Dim O = BookingPupil
    Return O.HasValue
End Get
Set(value As Boolean)
    Dim OldValue As Boolean
    Dim O = BookingPupil
    OldValue = O.HasValue
    ' As with BookingID, setting True assigns nothing and only False has an effect: it clears
    ' BookingPupil through its setter.
    If Not value   Then
        BookingPupil = Nothing
    Else
    End If
    RaisePropertyChanged("BookingPupil_IsChecked")
    RaisePropertyChanged("BookingPupil_Visible")
    ' PropertyModified is given the checkbox name and its previous state, separately from the
    ' BookingPupil notification its setter already raised.
    PropertyModified(Of Boolean)("BookingPupil_IsChecked",  OldValue )
End Set
End Property


Public ReadOnly Property BookingPupil_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("BookingPupil")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' In Edit mode an empty BookingPupil hides the field. In any other mode the field is
			' shown.
			If BookingPupil Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property BookingPupil_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("BookingPupil")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("BookingPupil_ToolTip", "Enter Booking Pupil")
Return Result
End Get
End Property
''' <summary>
''' User code may supply the display text through UserGetFormattedValue. Failing that, a date is
''' rendered as a two-digit day, the abbreviated month name and a two-digit year, and an empty date
''' gives an empty string.
''' </summary>
Public ReadOnly Property ConsentDate1_Formatted() As String
Get
Dim Result As String = ""
If Not UserGetFormattedValue("ConsentDate1", Result) Then
If ConsentDate1.HasValue Then
	' The month abbreviation comes from CurrentUICulture, not CurrentCulture, so it follows the UI
	' language.
	Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate1)
End If
End If
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentDate1")>
Public Property ConsentDate1() As System.Nullable(Of Date)
Get
If Bootstrapper.IsDesignMode Then
' The designer path returns a string literal, which VB converts to the declared Nullable(Of Date)
' type.
Return "01-Jan-2000"
End If
If ItemModel Is Nothing Then
Return Nothing
End If
' The model's nullable date passes through unchanged. Nothing means no consent date has been
' recorded.
If ItemModel.ConsentDate1.HasValue Then
Return ItemModel.ConsentDate1
Else
Return Nothing
End If
End Get
Set(ByVal value As System.Nullable(Of Date))
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentDate1
' A real change refreshes the raw date, its formatted text and its visibility.
' ConsentDate1_IsChecked is not notified here; its binding refreshes only when its own setter
' runs.
If ChangePropertyValue(ItemModel.ConsentDate1, value, "ConsentDate1") Then
RaisePropertyChanged("ConsentDate1")
RaisePropertyChanged("ConsentDate1_Formatted")
RaisePropertyChanged("ConsentDate1_Visible")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of System.Nullable(Of Date))("ConsentDate1", oldValue)
End Set
End Property
Public ReadOnly Property ConsentDate1_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentDate1", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
End If
Return Result
End Get
End Property
''' <summary>
''' The checkbox reads True whenever ConsentDate1 has a value, including the designer's fixed date.
''' </summary>
Public Property ConsentDate1_IsChecked() As Boolean
Get
    Dim O = ConsentDate1
    Return O.HasValue
End Get
Set(value As Boolean)
    Dim OldValue As Boolean
    Dim O = ConsentDate1
    OldValue = O.HasValue
    ' Checking stamps today's local date with the time removed by Date.Now.Date, replacing any
    ' date already present. Unchecking clears it. Both paths go through ConsentDate1's setter, so
    ' all the bookkeeping runs.
    If Not value   Then
        ConsentDate1 = Nothing
    Else
        ConsentDate1 = Date.Now.Date
    End If
    RaisePropertyChanged("ConsentDate1_IsChecked")
    RaisePropertyChanged("ConsentDate1_Visible")
    ' The old checkbox state passed here comes from HasValue before the date was set or cleared.
    PropertyModified(Of Boolean)("ConsentDate1_IsChecked",  OldValue )
End Set
End Property


Public ReadOnly Property ConsentDate1_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ConsentDate1")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' In Edit mode an empty date hides the field, so a date unchecked in Edit mode
			' disappears together with its checkbox.
			If ConsentDate1 Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentDate1_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentDate1")
' The fallback tooltip key is ConsentDate1_ToolTip, with Enter Consent Date 1 as the default text.
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentDate1_ToolTip", "Enter Consent Date 1")
Return Result
End Get
End Property
''' <summary>
''' Same formatting chain as ConsentDate1_Formatted: the user-code override first, then the
''' UI-culture dd-MMM-yy pattern, then an empty string.
''' </summary>
Public ReadOnly Property ConsentDate2_Formatted() As String
Get
Dim Result As String = ""
If Not UserGetFormattedValue("ConsentDate2", Result) Then
If ConsentDate2.HasValue Then
	Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate2)
End If
End If
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentDate2")>
Public Property ConsentDate2() As System.Nullable(Of Date)
Get
' The designer gets a fixed date parsed from text rather than a model value.
If Bootstrapper.IsDesignMode Then
Return "01-Jan-2000"
End If
If ItemModel Is Nothing Then
Return Nothing
End If
If ItemModel.ConsentDate2.HasValue Then
Return ItemModel.ConsentDate2
Else
Return Nothing
End If
End Get
Set(ByVal value As System.Nullable(Of Date))
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentDate2
' The formatted text and visibility are notified only when ChangePropertyValue reports a change.
If ChangePropertyValue(ItemModel.ConsentDate2, value, "ConsentDate2") Then
RaisePropertyChanged("ConsentDate2")
RaisePropertyChanged("ConsentDate2_Formatted")
RaisePropertyChanged("ConsentDate2_Visible")
End If
ItemModel.MarkAsModified()
' The collection-level flag is skipped for detached items.
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of System.Nullable(Of Date))("ConsentDate2", oldValue)
End Set
End Property
Public ReadOnly Property ConsentDate2_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentDate2", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
End If
Return Result
End Get
End Property
''' <summary>
''' This is derived from ConsentDate2. No separate checkbox state is stored.
''' </summary>
Public Property ConsentDate2_IsChecked() As Boolean
Get
    Dim O = ConsentDate2
    Return O.HasValue
End Get
Set(value As Boolean)
    Dim OldValue As Boolean
    Dim O = ConsentDate2
    OldValue = O.HasValue
    If Not value   Then
        ConsentDate2 = Nothing
    Else
        ' Checking again while a date is present overwrites that date with today's date.
        ConsentDate2 = Date.Now.Date
    End If
    RaisePropertyChanged("ConsentDate2_IsChecked")
    RaisePropertyChanged("ConsentDate2_Visible")
    PropertyModified(Of Boolean)("ConsentDate2_IsChecked",  OldValue )
End Set
End Property


Public ReadOnly Property ConsentDate2_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ConsentDate2")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' In Edit mode the field is shown only while ConsentDate2 holds a date. Every other
			' mode shows it.
			If ConsentDate2 Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentDate2_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentDate2")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentDate2_ToolTip", "Enter Consent Date 2")
Return Result
End Get
End Property
''' <summary>
''' If UserGetFormattedValue returns True, its Result is used and the date itself is not consulted.
''' </summary>
Public ReadOnly Property ConsentDate3_Formatted() As String
Get
Dim Result As String = ""
If Not UserGetFormattedValue("ConsentDate3", Result) Then
If ConsentDate3.HasValue Then
	Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate3)
End If
End If
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentDate3")>
Public Property ConsentDate3() As System.Nullable(Of Date)
Get
' No ItemModel is touched in the designer path, so it works before any data loads.
If Bootstrapper.IsDesignMode Then
Return "01-Jan-2000"
End If
If ItemModel Is Nothing Then
Return Nothing
End If
If ItemModel.ConsentDate3.HasValue Then
Return ItemModel.ConsentDate3
Else
Return Nothing
End If
End Get
Set(ByVal value As System.Nullable(Of Date))
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentDate3
' The ConsentDate3 setter follows the same order as the other date setters: capture the old value,
' change and notify, then mark dirty and report.
If ChangePropertyValue(ItemModel.ConsentDate3, value, "ConsentDate3") Then
RaisePropertyChanged("ConsentDate3")
RaisePropertyChanged("ConsentDate3_Formatted")
RaisePropertyChanged("ConsentDate3_Visible")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of System.Nullable(Of Date))("ConsentDate3", oldValue)
End Set
End Property
Public ReadOnly Property ConsentDate3_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentDate3", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
End If
Return Result
End Get
End Property
''' <summary>
''' Reads ConsentDate3 through its getter, so a missing model reads as unchecked.
''' </summary>
Public Property ConsentDate3_IsChecked() As Boolean
Get
    Dim O = ConsentDate3
    Return O.HasValue
End Get
Set(value As Boolean)
    Dim OldValue As Boolean
    Dim O = ConsentDate3
    OldValue = O.HasValue
    If Not value   Then
        ConsentDate3 = Nothing
    Else
        ' The stored value carries no time of day, because Date.Now.Date truncates to midnight.
        ConsentDate3 = Date.Now.Date
    End If
    RaisePropertyChanged("ConsentDate3_IsChecked")
    RaisePropertyChanged("ConsentDate3_Visible")
    PropertyModified(Of Boolean)("ConsentDate3_IsChecked",  OldValue )
End Set
End Property


Public ReadOnly Property ConsentDate3_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ConsentDate3")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' The Edit-mode rule hides an empty ConsentDate3.
			If ConsentDate3 Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentDate3_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentDate3")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentDate3_ToolTip", "Enter Consent Date 3")
Return Result
End Get
End Property
''' <summary>
''' ConsentDate4 has no value when no model is loaded, so the formatted text is then empty unless
''' user code supplies one.
''' </summary>
Public ReadOnly Property ConsentDate4_Formatted() As String
Get
Dim Result As String = ""
If Not UserGetFormattedValue("ConsentDate4", Result) Then
If ConsentDate4.HasValue Then
	Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate4)
End If
End If
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentDate4")>
Public Property ConsentDate4() As System.Nullable(Of Date)
Get
' The designer path returns a date literal converted to Nullable(Of Date).
If Bootstrapper.IsDesignMode Then
Return "01-Jan-2000"
End If
If ItemModel Is Nothing Then
Return Nothing
End If
If ItemModel.ConsentDate4.HasValue Then
Return ItemModel.ConsentDate4
Else
Return Nothing
End If
End Get
Set(ByVal value As System.Nullable(Of Date))
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentDate4
' Three names are refreshed on a change: the date, its formatted text and its visibility.
If ChangePropertyValue(ItemModel.ConsentDate4, value, "ConsentDate4") Then
RaisePropertyChanged("ConsentDate4")
RaisePropertyChanged("ConsentDate4_Formatted")
RaisePropertyChanged("ConsentDate4_Visible")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of System.Nullable(Of Date))("ConsentDate4", oldValue)
End Set
End Property
Public ReadOnly Property ConsentDate4_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentDate4", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
End If
Return Result
End Get
End Property
''' <summary>
''' ConsentDate4_IsChecked tracks whether ConsentDate4 is filled.
''' </summary>
Public Property ConsentDate4_IsChecked() As Boolean
Get
    Dim O = ConsentDate4
    Return O.HasValue
End Get
Set(value As Boolean)
    Dim OldValue As Boolean
    Dim O = ConsentDate4
    OldValue = O.HasValue
    ' False clears the date. True writes today's date, even over an existing one.
    If Not value   Then
        ConsentDate4 = Nothing
    Else
        ConsentDate4 = Date.Now.Date
    End If
    RaisePropertyChanged("ConsentDate4_IsChecked")
    RaisePropertyChanged("ConsentDate4_Visible")
    PropertyModified(Of Boolean)("ConsentDate4_IsChecked",  OldValue )
End Set
End Property


Public ReadOnly Property ConsentDate4_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ConsentDate4")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' With Notspecified in Edit mode, an empty ConsentDate4 hides the field.
			If ConsentDate4 Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentDate4_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentDate4")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentDate4_ToolTip", "Enter Consent Date 4")
Return Result
End Get
End Property
''' <summary>
''' ConsentDate5 is formatted with the UI culture unless user code overrides the text.
''' </summary>
Public ReadOnly Property ConsentDate5_Formatted() As String
Get
Dim Result As String = ""
If Not UserGetFormattedValue("ConsentDate5", Result) Then
If ConsentDate5.HasValue Then
	Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate5)
End If
End If
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentDate5")>
Public Property ConsentDate5() As System.Nullable(Of Date)
Get
' The designer path does not read the model.
If Bootstrapper.IsDesignMode Then
Return "01-Jan-2000"
End If
If ItemModel Is Nothing Then
Return Nothing
End If
If ItemModel.ConsentDate5.HasValue Then
Return ItemModel.ConsentDate5
Else
Return Nothing
End If
End Get
Set(ByVal value As System.Nullable(Of Date))
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentDate5
' PropertyModified below gets the pre-change value captured just above.
If ChangePropertyValue(ItemModel.ConsentDate5, value, "ConsentDate5") Then
RaisePropertyChanged("ConsentDate5")
RaisePropertyChanged("ConsentDate5_Formatted")
RaisePropertyChanged("ConsentDate5_Visible")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of System.Nullable(Of Date))("ConsentDate5", oldValue)
End Set
End Property
Public ReadOnly Property ConsentDate5_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentDate5", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
End If
Return Result
End Get
End Property
''' <summary>
''' Checked means ConsentDate5 holds a date.
''' </summary>
Public Property ConsentDate5_IsChecked() As Boolean
Get
    Dim O = ConsentDate5
    Return O.HasValue
End Get
Set(value As Boolean)
    Dim OldValue As Boolean
    Dim O = ConsentDate5
    OldValue = O.HasValue
    ' Toggling writes through ConsentDate5's setter, so the model is marked modified on either
    ' path.
    If Not value   Then
        ConsentDate5 = Nothing
    Else
        ConsentDate5 = Date.Now.Date
    End If
    RaisePropertyChanged("ConsentDate5_IsChecked")
    RaisePropertyChanged("ConsentDate5_Visible")
    PropertyModified(Of Boolean)("ConsentDate5_IsChecked",  OldValue )
End Set
End Property


Public ReadOnly Property ConsentDate5_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ConsentDate5")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' In Edit mode the field is hidden while ConsentDate5 is empty.
			If ConsentDate5 Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentDate5_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentDate5")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentDate5_ToolTip", "Enter Consent Date 5")
Return Result
End Get
End Property
''' <summary>
''' ConsentDate6 follows the same formatting chain as the other consent dates.
''' </summary>
Public ReadOnly Property ConsentDate6_Formatted() As String
Get
Dim Result As String = ""
If Not UserGetFormattedValue("ConsentDate6", Result) Then
If ConsentDate6.HasValue Then
	Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate6)
End If
End If
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentDate6")>
Public Property ConsentDate6() As System.Nullable(Of Date)
Get
' The designer path returns a fixed date literal.
If Bootstrapper.IsDesignMode Then
Return "01-Jan-2000"
End If
If ItemModel Is Nothing Then
Return Nothing
End If
If ItemModel.ConsentDate6.HasValue Then
Return ItemModel.ConsentDate6
Else
Return Nothing
End If
End Get
Set(ByVal value As System.Nullable(Of Date))
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentDate6
' Formatted text and visibility are refreshed alongside the value.
If ChangePropertyValue(ItemModel.ConsentDate6, value, "ConsentDate6") Then
RaisePropertyChanged("ConsentDate6")
RaisePropertyChanged("ConsentDate6_Formatted")
RaisePropertyChanged("ConsentDate6_Visible")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of System.Nullable(Of Date))("ConsentDate6", oldValue)
End Set
End Property
Public ReadOnly Property ConsentDate6_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentDate6", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
End If
Return Result
End Get
End Property
''' <summary>
''' ConsentDate6_IsChecked is True when ConsentDate6 is set.
''' </summary>
Public Property ConsentDate6_IsChecked() As Boolean
Get
    Dim O = ConsentDate6
    Return O.HasValue
End Get
Set(value As Boolean)
    Dim OldValue As Boolean
    Dim O = ConsentDate6
    OldValue = O.HasValue
    ' Checking sets today's date and unchecking clears it, through the ConsentDate6 setter.
    If Not value   Then
        ConsentDate6 = Nothing
    Else
        ConsentDate6 = Date.Now.Date
    End If
    RaisePropertyChanged("ConsentDate6_IsChecked")
    RaisePropertyChanged("ConsentDate6_Visible")
    PropertyModified(Of Boolean)("ConsentDate6_IsChecked",  OldValue )
End Set
End Property


Public ReadOnly Property ConsentDate6_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ConsentDate6")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' In Edit mode an empty ConsentDate6 is hidden.
			If ConsentDate6 Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentDate6_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentDate6")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentDate6_ToolTip", "Enter Consent Date 6")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentGiven1")>
Public Property ConsentGiven1() As Boolean
Get
' Nothing for a Boolean is False, so both the designer and a missing model report this consent as
' not given.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentGiven1
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentGiven1
' A Boolean column notifies only its own name. Its visibility does not depend on the value, so
' nothing else needs refreshing.
If ChangePropertyValue(ItemModel.ConsentGiven1, value, "ConsentGiven1") Then
RaisePropertyChanged("ConsentGiven1")
End If
' The model is marked modified even when the checkbox was set to the value it already had.
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentGiven1", oldValue)
End Set
End Property
Public ReadOnly Property ConsentGiven1_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentGiven1", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentGiven1_Visible() As Boolean
Get
' The inner Select has only Case Else, so for this column the view mode never matters and
' Notspecified always shows the field.
Select Case UserCodeCheckVisibility("ConsentGiven1")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentGiven1_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentGiven1")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentGiven1_ToolTip", "Enter Consent Given 1")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentGiven2")>
Public Property ConsentGiven2() As Boolean
Get
' ConsentGiven2 reads False in the designer and when no model is loaded.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentGiven2
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentGiven2
' Only ConsentGiven2 itself is notified on a change.
If ChangePropertyValue(ItemModel.ConsentGiven2, value, "ConsentGiven2") Then
RaisePropertyChanged("ConsentGiven2")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentGiven2", oldValue)
End Set
End Property
Public ReadOnly Property ConsentGiven2_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentGiven2", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentGiven2_Visible() As Boolean
Get
' Shown unless user code returns Hide or an unhandled value.
Select Case UserCodeCheckVisibility("ConsentGiven2")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentGiven2_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentGiven2")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentGiven2_ToolTip", "Enter Consent Given 2")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentGiven3")>
Public Property ConsentGiven3() As Boolean
Get
' ConsentGiven3 follows the same False defaults as the other Boolean consents.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentGiven3
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentGiven3
' Bookkeeping after this check runs on every assignment.
If ChangePropertyValue(ItemModel.ConsentGiven3, value, "ConsentGiven3") Then
RaisePropertyChanged("ConsentGiven3")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentGiven3", oldValue)
End Set
End Property
Public ReadOnly Property ConsentGiven3_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentGiven3", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentGiven3_Visible() As Boolean
Get
' The view mode has no effect on this field's visibility.
Select Case UserCodeCheckVisibility("ConsentGiven3")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentGiven3_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentGiven3")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentGiven3_ToolTip", "Enter Consent Given 3")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentGiven4")>
Public Property ConsentGiven4() As Boolean
Get
' A missing model makes ConsentGiven4 read False rather than throw.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentGiven4
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentGiven4
' Notification depends on ChangePropertyValue's result; the dirty flags below do not.
If ChangePropertyValue(ItemModel.ConsentGiven4, value, "ConsentGiven4") Then
RaisePropertyChanged("ConsentGiven4")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentGiven4", oldValue)
End Set
End Property
Public ReadOnly Property ConsentGiven4_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentGiven4", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentGiven4_Visible() As Boolean
Get
' ConsentGiven4 has no Edit-mode rule, so Notspecified means shown.
Select Case UserCodeCheckVisibility("ConsentGiven4")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentGiven4_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentGiven4")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentGiven4_ToolTip", "Enter Consent Given 4")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentGiven5")>
Public Property ConsentGiven5() As Boolean
Get
' ConsentGiven5 is False in the designer.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentGiven5
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentGiven5
' Only this one name is notified on a change.
If ChangePropertyValue(ItemModel.ConsentGiven5, value, "ConsentGiven5") Then
RaisePropertyChanged("ConsentGiven5")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentGiven5", oldValue)
End Set
End Property
Public ReadOnly Property ConsentGiven5_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentGiven5", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentGiven5_Visible() As Boolean
Get
' Visibility is decided by user code alone; Notspecified always shows the field.
Select Case UserCodeCheckVisibility("ConsentGiven5")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentGiven5_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentGiven5")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentGiven5_ToolTip", "Enter Consent Given 5")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentGiven6")>
Public Property ConsentGiven6() As Boolean
Get
' ConsentGiven6 reads False when there is no model.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentGiven6
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentGiven6
' The old value was captured beforehand for PropertyModified.
If ChangePropertyValue(ItemModel.ConsentGiven6, value, "ConsentGiven6") Then
RaisePropertyChanged("ConsentGiven6")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentGiven6", oldValue)
End Set
End Property
Public ReadOnly Property ConsentGiven6_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentGiven6", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentGiven6_Visible() As Boolean
Get
' ConsentGiven6 has no view-mode dependence.
Select Case UserCodeCheckVisibility("ConsentGiven6")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentGiven6_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentGiven6")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentGiven6_ToolTip", "Enter Consent Given 6")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentToEmailGiven")>
Public Property ConsentToEmailGiven() As Boolean
Get
' The channel-consent flags that follow share the Boolean pattern: False by default, a single-name
' notification, and visibility not tied to the value.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentToEmailGiven
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentToEmailGiven
' A change raises only ConsentToEmailGiven.
If ChangePropertyValue(ItemModel.ConsentToEmailGiven, value, "ConsentToEmailGiven") Then
RaisePropertyChanged("ConsentToEmailGiven")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentToEmailGiven", oldValue)
End Set
End Property
Public ReadOnly Property ConsentToEmailGiven_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentToEmailGiven", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentToEmailGiven", "Consent To Email Given")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentToEmailGiven_Visible() As Boolean
Get
' ConsentToEmailGiven is shown unless user code hides it.
Select Case UserCodeCheckVisibility("ConsentToEmailGiven")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentToEmailGiven_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentToEmailGiven")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentToEmailGiven_ToolTip", "Enter Consent To Email Given")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentToMailGiven")>
Public Property ConsentToMailGiven() As Boolean
Get
' ConsentToMailGiven reads False in the designer and with no model.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentToMailGiven
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentToMailGiven
' Only ConsentToMailGiven itself is refreshed.
If ChangePropertyValue(ItemModel.ConsentToMailGiven, value, "ConsentToMailGiven") Then
RaisePropertyChanged("ConsentToMailGiven")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentToMailGiven", oldValue)
End Set
End Property
Public ReadOnly Property ConsentToMailGiven_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentToMailGiven", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentToMailGiven", "Consent To Mail Given")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentToMailGiven_Visible() As Boolean
Get
' No view-mode rule applies.
Select Case UserCodeCheckVisibility("ConsentToMailGiven")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentToMailGiven_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentToMailGiven")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentToMailGiven_ToolTip", "Enter Consent To Mail Given")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentToPhoneGiven")>
Public Property ConsentToPhoneGiven() As Boolean
Get
' ConsentToPhoneGiven defaults to False.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentToPhoneGiven
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentToPhoneGiven
' A change notifies ConsentToPhoneGiven only.
If ChangePropertyValue(ItemModel.ConsentToPhoneGiven, value, "ConsentToPhoneGiven") Then
RaisePropertyChanged("ConsentToPhoneGiven")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentToPhoneGiven", oldValue)
End Set
End Property
Public ReadOnly Property ConsentToPhoneGiven_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentToPhoneGiven", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentToPhoneGiven", "Consent To Phone Given")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentToPhoneGiven_Visible() As Boolean
Get
' ConsentToPhoneGiven's visibility ignores the view mode.
Select Case UserCodeCheckVisibility("ConsentToPhoneGiven")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentToPhoneGiven_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentToPhoneGiven")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentToPhoneGiven_ToolTip", "Enter Consent To Phone Given")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentToShareToPartners")>
Public Property ConsentToShareToPartners() As Boolean
Get
' ConsentToShareToPartners reads False without a model.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentToShareToPartners
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentToShareToPartners
' The column name doubles as the property name passed to ChangePropertyValue.
If ChangePropertyValue(ItemModel.ConsentToShareToPartners, value, "ConsentToShareToPartners") Then
RaisePropertyChanged("ConsentToShareToPartners")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentToShareToPartners", oldValue)
End Set
End Property
Public ReadOnly Property ConsentToShareToPartners_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentToShareToPartners", Result) Then
Result = XperiosLanguage.GetLanguageString("ConsentToShareToPartners", "Consent To Share To Partners")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentToShareToPartners_Visible() As Boolean
Get
' Shown unless user code says otherwise.
Select Case UserCodeCheckVisibility("ConsentToShareToPartners")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentToShareToPartners_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentToShareToPartners")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentToShareToPartners_ToolTip", "Enter Consent To Share To Partners")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "ConsentToSMSGiven")>
Public Property ConsentToSMSGiven() As Boolean
Get
' ConsentToSMSGiven is False in the designer.
If Bootstrapper.IsDesignMode Then
Return Nothing
End If
If ItemModel Is Nothing Then
Return Nothing
End If
Return ItemModel.ConsentToSMSGiven
End Get
Set(ByVal value As Boolean)
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.ConsentToSMSGiven
' Only ConsentToSMSGiven is notified.
If ChangePropertyValue(ItemModel.ConsentToSMSGiven, value, "ConsentToSMSGiven") Then
RaisePropertyChanged("ConsentToSMSGiven")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("ConsentToSMSGiven", oldValue)
End Set
End Property
Public ReadOnly Property ConsentToSMSGiven_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("ConsentToSMSGiven", Result) Then
' The language key is the column name ConsentToSMSGiven, used when no user-defined label exists.
Result = XperiosLanguage.GetLanguageString("ConsentToSMSGiven", "Consent To SMSGiven")
End If
Return Result
End Get
End Property
Public ReadOnly Property ConsentToSMSGiven_Visible() As Boolean
Get
' ConsentToSMSGiven has no Edit-mode rule.
Select Case UserCodeCheckVisibility("ConsentToSMSGiven")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property ConsentToSMSGiven_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("ConsentToSMSGiven")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("ConsentToSMSGiven_ToolTip", "Enter Consent To SMSGiven")
Return Result
End Get
End Property
    <VSEditor("tblBookingConsent", "RequestConnectionID")>
Public Property RequestConnectionID() As System.Nullable(Of Guid)
Get
' The nullable link to a request connection returns a fixed Guid in the designer.
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
If ItemModel Is Nothing Then
Return Nothing
End If
' An empty link comes back as an empty Nullable(Of Guid), which RequestConnectionID_IsChecked
' reads as False.
If ItemModel.RequestConnectionID.HasValue Then
Return ItemModel.RequestConnectionID
Else
Return Nothing
End If
End Get
Set(ByVal value As System.Nullable(Of Guid))
If ItemModel Is Nothing Then Return
Dim oldValue = ItemModel.RequestConnectionID
' A change also notifies RequestConnectionID_RequestConnectionLK. Every RequestConnectionID_
' mirror property below reads from that selected entry.
If ChangePropertyValue(ItemModel.RequestConnectionID, value, "RequestConnectionID") Then
RaisePropertyChanged("RequestConnectionID")
RaisePropertyChanged("RequestConnectionID_Visible")
RaisePropertyChanged("RequestConnectionID_RequestConnectionLK")
End If
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of System.Nullable(Of Guid))("RequestConnectionID", oldValue)
End Set
End Property
Public ReadOnly Property RequestConnectionID_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID", Result) Then
Result = XperiosLanguage.GetLanguageString("RequestConnectionID", "Request Connection ID")
End If
Return Result
End Get
End Property
''' <summary>
''' Checked means a request connection is linked.
''' </summary>
Public Property RequestConnectionID_IsChecked() As Boolean
Get
    Dim O = RequestConnectionID
    Return O.HasValue
End Get
Set(value As Boolean)
    Dim OldValue As Boolean
    Dim O = RequestConnectionID
    OldValue = O.HasValue
    ' Unchecking clears the ID through its setter, with all the usual bookkeeping.
    If Not value   Then
        RequestConnectionID = Nothing
    Else
        ' Unlike the other nullable columns, checking here picks a value. When no lookup entries
        ' are available, whether the list is Nothing or empty, the user gets a message instead and
        ' the ID stays empty, so the checkbox still reads False afterwards.
        If AvailableRequestConnectionLK Is Nothing OrElse AvailableRequestConnectionLK.Count = 0 Then
            ' The message title is Select followed by the current label text, so a user-defined
            ' label shows up in the title too.
            DisplayMessage("Select " & RequestConnectionID_Label, "No 'Request Connections' found. Please close this form and define at least one 'Request Connection' in order to select this option")
        Else
            ' The first available entry becomes the selection. Example: with three available
            ' entries, the one at index 0 is chosen, whatever its order means to the user.
            RequestConnectionID_RequestConnectionLK = AvailableRequestConnectionLK(0)
            ' Raised explicitly after the assignment so bindings to the selected entry refresh
            ' from this path too.
            RaisePropertyChanged("RequestConnectionID_RequestConnectionLK")
        End If
    End If
    RaisePropertyChanged("RequestConnectionID_IsChecked")
    RaisePropertyChanged("RequestConnectionID_Visible")
    ' OldValue is the link state read before this setter changed anything.
    PropertyModified(Of Boolean)("RequestConnectionID_IsChecked",  OldValue )
End Set
End Property


Public ReadOnly Property RequestConnectionID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' In Edit mode the linked-connection field is hidden while no ID is set.
			If RequestConnectionID Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public ReadOnly Property RequestConnectionID_ToolTip() As String
Get
Dim Result As String = UserDefinedToolTip("RequestConnectionID")
If Result = "" Then Result = XperiosLanguage.GetLanguageString("RequestConnectionID_ToolTip", "Enter Request Connection ID")
Return Result
End Get
End Property
''' <summary>
''' The root is found through the parent collection. A standalone item has no collection and
''' therefore no root.
''' </summary>
Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
Get
If ParentCollection Is Nothing Then Return Nothing
Return ParentCollection.RootViewModel
End Get
End Property

''' <summary>
''' Builds an item view model around a model. The optional lookup view model and the
''' ComplexViewModel flag are passed to the base unchanged.
''' </summary>
Public Sub New(ByVal ParentCollection As BookingConsentViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
MyBase.New()
MyBase.ParentListCollection = ParentCollection
' The parent view model is taken from the collection, or left Nothing for a standalone item.
MyBase.ParentViewModel = CType(If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel), IUpdateableViewModel)
MyBase.ItemModelBase = ItemModel
MyBase.LKViewModel = LKViewModel
MyBase.Attached = Attach
MyBase.ComplexViewModel = ComplexViewModel
' Only attached items join the collection's VmList. A detached item still keeps its collection
' link in ParentListCollection.
If Attach Then Me.ParentCollection.VmList.Add(Me)
ItemTypeDsc = "BookingConsents"
' InitialiseViewModel runs last, after all the base fields and ItemTypeDsc are set, so it can rely
' on them.
InitialiseViewModel()
End Sub

''' <summary>
''' Items inside a collection read the collection's shared request-connection list. A standalone
''' item reads its own field, which LoadLookupsAsync fills.
''' </summary>
Public Property RequestConnectionLK() As List(Of LKRequestConnectionViewModel)
Get
If ParentCollection Is Nothing Then
Return m_RequestConnectionLK
Else
Return ParentCollection.RequestConnectionLK
End If
End Get
Set(value As List(Of LKRequestConnectionViewModel))
' The setter always writes the private field, so on an item with a parent collection the getter
' keeps returning the collection's list after a set.
If ChangePropertyValue(Of List(Of LKRequestConnectionViewModel))(m_RequestConnectionLK, value, "") Then
RaisePropertyChanged("RequestConnectionLK")
End If
End Set
End Property
Private m_RequestConnectionLK As List(Of LKRequestConnectionViewModel)

''' <summary>
''' Sources are tried in order. First comes GetAvailableLK, copied with ToList. Next comes the full
''' RequestConnectionLK passed through FilterLookup under the name RequestConnection. If neither
''' exists the result is Nothing, which RequestConnectionID_IsChecked treats like an empty list.
''' </summary>
Public ReadOnly Property AvailableRequestConnectionLK() As List(Of LKRequestConnectionViewModel)
Get
Dim ALKs = GetAvailableLK(Of LKRequestConnectionViewModel)()
If ALKs IsNot Nothing Then Return ALKs.ToList
' Example: with no GetAvailableLK set and a loaded list of three entries, the result is whatever
' FilterLookup keeps of those three.
If RequestConnectionLK IsNot Nothing Then Return FilterLookup(Of LKRequestConnectionViewModel)("RequestConnection", RequestConnectionLK)
Return Nothing
End Get
End Property
Private m_RequestConnectionID_RequestConnectionLK As LKRequestConnectionViewModel

    <VSEditor("tblRequestConnection", "RequestConnectionStatus", MaxLength:=1)>
Public ReadOnly Property RequestConnectionID_RequestConnectionStatus() As String
Get
' The designer sees a fixed descriptive string instead of lookup data.
If Bootstrapper.IsDesignMode Then
Return "(RequestConnectionStatus Value)"
Else
' The null-conditional operator yields Nothing when no entry is selected. The value tracks the
' selected entry, not a column of this record.
Return RequestConnectionID_RequestConnectionLK?.RequestConnectionStatus
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_RequestConnectionStatus_Label() As String
Get
Dim Result As String = ""
' User labels use the prefixed name RequestConnectionID_RequestConnectionStatus, while the
' language fallback uses the bare column name RequestConnectionStatus. This split repeats for
' every mirror label below.
If Not UserGetLabelDsc("RequestConnectionID_RequestConnectionStatus", Result) Then
Result = XperiosLanguage.GetLanguageString("RequestConnectionStatus", "Request Connection Status")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_RequestConnectionStatus_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_RequestConnectionStatus")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' In VB, Nothing = "" is True, so in Edit mode the field is hidden both when no entry
			' is selected and when the status is empty.
			If RequestConnectionID_RequestConnectionStatus = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "PupilID")>
Public ReadOnly Property RequestConnectionID_PupilID() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' The null-conditional operator gives an empty Nullable(Of Guid) when no entry is selected, and
' also when the entry's PupilID is empty.
Return RequestConnectionID_RequestConnectionLK?.PupilID
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_PupilID_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_PupilID", Result) Then
Result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_PupilID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_PupilID")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode while the selected entry gives no PupilID.
			If RequestConnectionID_PupilID Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "ContactID")>
Public ReadOnly Property RequestConnectionID_ContactID() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' ContactID is read from the selected entry and is empty without one.
Return RequestConnectionID_RequestConnectionLK?.ContactID
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_ContactID_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_ContactID", Result) Then
Result = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_ContactID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_ContactID")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides the field when ContactID is Nothing.
			If RequestConnectionID_ContactID Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "SchoolID")>
Public ReadOnly Property RequestConnectionID_SchoolID() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' SchoolID comes from the selected request connection.
Return RequestConnectionID_RequestConnectionLK?.SchoolID
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_SchoolID_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_SchoolID", Result) Then
Result = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_SchoolID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_SchoolID")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' In Edit mode a missing SchoolID hides the field.
			If RequestConnectionID_SchoolID Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "TeacherID")>
Public ReadOnly Property RequestConnectionID_TeacherID() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' TeacherID is Nothing when no entry is selected.
Return RequestConnectionID_RequestConnectionLK?.TeacherID
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_TeacherID_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_TeacherID", Result) Then
Result = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_TeacherID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_TeacherID")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides an empty TeacherID.
			If RequestConnectionID_TeacherID Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    ''' <summary>
    ''' MaxLength is editor metadata on the attribute. This read-only getter does not truncate the
    ''' value it returns.
    ''' </summary>
    <VSEditor("tblRequestConnection", "DietaryNeeds", MaxLength:=10000)>
Public ReadOnly Property RequestConnectionID_DietaryNeeds() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(DietaryNeeds Value)"
Else
' DietaryNeeds is Nothing when no request connection is selected.
Return RequestConnectionID_RequestConnectionLK?.DietaryNeeds
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_DietaryNeeds_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_DietaryNeeds", Result) Then
Result = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_DietaryNeeds_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_DietaryNeeds")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' A Nothing or empty value hides the field in Edit mode, because Nothing equals the
			' empty string in VB.
			If RequestConnectionID_DietaryNeeds = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "SpecialAccess", MaxLength:=10000)>
Public ReadOnly Property RequestConnectionID_SpecialAccess() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(SpecialAccess Value)"
Else
' SpecialAccess is read from the selected entry.
Return RequestConnectionID_RequestConnectionLK?.SpecialAccess
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_SpecialAccess_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_SpecialAccess", Result) Then
Result = XperiosLanguage.GetLanguageString("SpecialAccess", "Special Access")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_SpecialAccess_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_SpecialAccess")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode when SpecialAccess is Nothing or empty.
			If RequestConnectionID_SpecialAccess = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "MedicalNotes", MaxLength:=10000)>
Public ReadOnly Property RequestConnectionID_MedicalNotes() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(MedicalNotes Value)"
Else
' MedicalNotes passes through from the lookup entry.
Return RequestConnectionID_RequestConnectionLK?.MedicalNotes
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_MedicalNotes_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_MedicalNotes", Result) Then
Result = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_MedicalNotes_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_MedicalNotes")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode when there are no notes.
			If RequestConnectionID_MedicalNotes = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "FirstName", MaxLength:=30)>
Public ReadOnly Property RequestConnectionID_FirstName() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(FirstName Value)"
Else
' FirstName is read from the selected request connection.
Return RequestConnectionID_RequestConnectionLK?.FirstName
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_FirstName_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_FirstName", Result) Then
Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_FirstName_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_FirstName")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' In Edit mode an empty first name hides the field.
			If RequestConnectionID_FirstName = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
   <VSEditor("tblRequestConnection", "LastName", MaxLength:=30)>
Public ReadOnly Property RequestConnectionID_LastName() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(LastName Value)"
Else
' LastName is Nothing without a selected entry.
Return RequestConnectionID_RequestConnectionLK?.LastName
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_LastName_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_LastName", Result) Then
Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_LastName_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_LastName")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Same Edit-mode rule as FirstName.
			If RequestConnectionID_LastName = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "Email", MaxLength:=30)>
Public ReadOnly Property RequestConnectionID_Email() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(Email Value)"
Else
' Email passes through from the lookup entry.
Return RequestConnectionID_RequestConnectionLK?.Email
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_Email_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_Email", Result) Then
Result = XperiosLanguage.GetLanguageString("Email", "Email")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_Email_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_Email")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode when Email is Nothing or empty.
			If RequestConnectionID_Email = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "SEND")>
Public ReadOnly Property RequestConnectionID_SEND() As Boolean
Get
' Nothing for a Boolean gives False in the designer.
If Bootstrapper.IsDesignMode Then
Return Nothing
Else
' The null-conditional read yields a nullable Boolean, and If(..., False) turns a missing entry
' into False.
Return If(RequestConnectionID_RequestConnectionLK?.SEND, False)
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_SEND_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_SEND", Result) Then
Result = XperiosLanguage.GetLanguageString("SEND", "SEND")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_SEND_Visible() As Boolean
Get
' Boolean mirrors have no Edit-mode rule, so a False SEND is still shown.
Select Case UserCodeCheckVisibility("RequestConnectionID_SEND")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "LookedAfterChild")>
Public ReadOnly Property RequestConnectionID_LookedAfterChild() As Boolean
Get
If Bootstrapper.IsDesignMode Then
Return Nothing
Else
' With no selected entry, LookedAfterChild falls back to False.
Return If(RequestConnectionID_RequestConnectionLK?.LookedAfterChild, False)
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_LookedAfterChild_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_LookedAfterChild", Result) Then
Result = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_LookedAfterChild_Visible() As Boolean
Get
' Shown whatever the value, unless user code hides it.
Select Case UserCodeCheckVisibility("RequestConnectionID_LookedAfterChild")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "SchoolYearOffset")>
Public ReadOnly Property RequestConnectionID_SchoolYearOffset() As Integer
Get
If Bootstrapper.IsDesignMode Then
' The designer shows 1 as a sample offset.
Return 1
Else
' With no selected entry the offset falls back to 0.
Return If(RequestConnectionID_RequestConnectionLK?.SchoolYearOffset, 0)
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_SchoolYearOffset_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_SchoolYearOffset", Result) Then
Result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_SchoolYearOffset_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_SchoolYearOffset")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' For an Integer, = Nothing compares with 0. Example: an actual offset of 0 is hidden
			' in Edit mode just like a missing entry, while an offset of 1 or -1 is shown.
			If RequestConnectionID_SchoolYearOffset = Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "BeenInCare", MaxLength:=1)>
Public ReadOnly Property RequestConnectionID_BeenInCare() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(BeenInCare Value)"
Else
' BeenInCare is Nothing without a selected entry.
Return RequestConnectionID_RequestConnectionLK?.BeenInCare
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_BeenInCare_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_BeenInCare", Result) Then
Result = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_BeenInCare_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_BeenInCare")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides an empty BeenInCare.
			If RequestConnectionID_BeenInCare = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "TimeInCare", MaxLength:=50)>
Public ReadOnly Property RequestConnectionID_TimeInCare() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(TimeInCare Value)"
Else
' TimeInCare passes through from the lookup entry.
Return RequestConnectionID_RequestConnectionLK?.TimeInCare
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_TimeInCare_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_TimeInCare", Result) Then
Result = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_TimeInCare_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_TimeInCare")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode when TimeInCare is Nothing or empty.
			If RequestConnectionID_TimeInCare = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "YoungCarer")>
Public ReadOnly Property RequestConnectionID_YoungCarer() As Boolean
Get
If Bootstrapper.IsDesignMode Then
Return Nothing
Else
' YoungCarer falls back to False without a selected entry.
Return If(RequestConnectionID_RequestConnectionLK?.YoungCarer, False)
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_YoungCarer_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_YoungCarer", Result) Then
Result = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
End If
Return Result
End Get
End Property
''' <summary>
''' No Edit-mode rule applies to this Boolean.
''' </summary>
Public ReadOnly Property RequestConnectionID_YoungCarer_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_YoungCarer")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "EthnicGroup")>
Public ReadOnly Property RequestConnectionID_EthnicGroup() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' EthnicGroup is an empty Nullable(Of Guid) when nothing is selected.
Return RequestConnectionID_RequestConnectionLK?.EthnicGroup
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_EthnicGroup_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_EthnicGroup", Result) Then
Result = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_EthnicGroup_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_EthnicGroup")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides the field when EthnicGroup is Nothing.
			If RequestConnectionID_EthnicGroup Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "DOB")>
Public ReadOnly Property RequestConnectionID_DOB() As System.Nullable(Of Date)
Get
If Bootstrapper.IsDesignMode Then
Return "01-Jan-2000"
Else
' DOB stays nullable, so a missing entry or a missing birth date both give Nothing.
Return RequestConnectionID_RequestConnectionLK?.DOB
End If
End Get
End Property
''' <summary>
''' The same dd-MMM-yy chain as the consent dates: the user-code override first, then the UI-culture
''' format, then an empty string when there is no date.
''' </summary>
Public ReadOnly Property RequestConnectionID_DOB_Formatted() As String
Get
Dim Result As String = ""
If Not UserGetFormattedValue("RequestConnectionID_DOB", Result) Then
If RequestConnectionID_DOB.HasValue Then
	Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestConnectionID_DOB)
End If
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_DOB_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_DOB", Result) Then
Result = XperiosLanguage.GetLanguageString("DOB", "DOB")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_DOB_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_DOB")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides the field when DOB is Nothing.
			If RequestConnectionID_DOB Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "NationalityCode", MaxLength:=3)>
Public ReadOnly Property RequestConnectionID_NationalityCode() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(NationalityCode Value)"
Else
' NationalityCode is read from the selected entry.
Return RequestConnectionID_RequestConnectionLK?.NationalityCode
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_NationalityCode_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_NationalityCode", Result) Then
Result = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_NationalityCode_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_NationalityCode")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode when NationalityCode is Nothing or empty.
			If RequestConnectionID_NationalityCode = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "Gender")>
Public ReadOnly Property RequestConnectionID_Gender() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' Gender is a nullable Guid taken from the lookup entry.
Return RequestConnectionID_RequestConnectionLK?.Gender
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_Gender_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_Gender", Result) Then
Result = XperiosLanguage.GetLanguageString("Gender", "Gender")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_Gender_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_Gender")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides an empty Gender.
			If RequestConnectionID_Gender Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "Pronouns", MaxLength:=30)>
Public ReadOnly Property RequestConnectionID_Pronouns() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(Pronouns Value)"
Else
' Pronouns pass through from the selected request connection.
Return RequestConnectionID_RequestConnectionLK?.Pronouns
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_Pronouns_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_Pronouns", Result) Then
Result = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_Pronouns_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_Pronouns")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode when empty.
			If RequestConnectionID_Pronouns = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "GenderSelfIdentify", MaxLength:=30)>
Public ReadOnly Property RequestConnectionID_GenderSelfIdentify() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(GenderSelfIdentify Value)"
Else
' GenderSelfIdentify is Nothing without a selected entry.
Return RequestConnectionID_RequestConnectionLK?.GenderSelfIdentify
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_GenderSelfIdentify_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_GenderSelfIdentify", Result) Then
Result = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_GenderSelfIdentify_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_GenderSelfIdentify")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides an empty value.
			If RequestConnectionID_GenderSelfIdentify = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "EthnicitySelfIdentify", MaxLength:=30)>
Public ReadOnly Property RequestConnectionID_EthnicitySelfIdentify() As String
Get
If Bootstrapper.IsDesignMode Then
Return "(EthnicitySelfIdentify Value)"
Else
' EthnicitySelfIdentify is read from the lookup entry.
Return RequestConnectionID_RequestConnectionLK?.EthnicitySelfIdentify
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_EthnicitySelfIdentify_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_EthnicitySelfIdentify", Result) Then
Result = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_EthnicitySelfIdentify_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_EthnicitySelfIdentify")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode when Nothing or empty.
			If RequestConnectionID_EthnicitySelfIdentify = "" Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "RelationshipType")>
Public ReadOnly Property RequestConnectionID_RelationshipType() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' RelationshipType is a nullable Guid from the selected entry.
Return RequestConnectionID_RequestConnectionLK?.RelationshipType
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_RelationshipType_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_RelationshipType", Result) Then
Result = XperiosLanguage.GetLanguageString("RelationshipType", "Relationship Type")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_RelationshipType_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_RelationshipType")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides it when Nothing.
			If RequestConnectionID_RelationshipType Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "RequestDateTime")>
Public ReadOnly Property RequestConnectionID_RequestDateTime() As Date
Get
If Bootstrapper.IsDesignMode Then
Return "01-Jan-2000"
Else
' This property is a non-nullable Date, so a missing entry becomes Date.MinValue rather than
' Nothing.
Return If(RequestConnectionID_RequestConnectionLK?.RequestDateTime, Date.MinValue)
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_RequestDateTime_Formatted() As String
Get
Dim Result As String = ""
If Not UserGetFormattedValue("RequestConnectionID_RequestDateTime", Result) Then
' There is no HasValue guard here. Without a selected entry, Date.MinValue is formatted and a date
' string is shown instead of an empty one.
Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestConnectionID_RequestDateTime)
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_RequestDateTime_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_RequestDateTime", Result) Then
Result = XperiosLanguage.GetLanguageString("RequestDateTime", "Request Date Time")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_RequestDateTime_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_RequestDateTime")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' For a Date, = Nothing compares with Date.MinValue, so in Edit mode the field is
			' hidden when no entry is selected.
			If RequestConnectionID_RequestDateTime = Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "HireRequired")>
Public ReadOnly Property RequestConnectionID_HireRequired() As Boolean
Get
If Bootstrapper.IsDesignMode Then
Return Nothing
Else
' With no selected entry, HireRequired falls back to False.
Return If(RequestConnectionID_RequestConnectionLK?.HireRequired, False)
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_HireRequired_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_HireRequired", Result) Then
Result = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
End If
Return Result
End Get
End Property
''' <summary>
''' HireRequired is shown in every view mode unless user code hides it.
''' </summary>
Public ReadOnly Property RequestConnectionID_HireRequired_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_HireRequired")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "ResourceGroup")>
Public ReadOnly Property RequestConnectionID_ResourceGroup() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' ResourceGroup comes from the selected request connection.
Return RequestConnectionID_RequestConnectionLK?.ResourceGroup
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_ResourceGroup_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_ResourceGroup", Result) Then
Result = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_ResourceGroup_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_ResourceGroup")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides an empty ResourceGroup.
			If RequestConnectionID_ResourceGroup Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "ResourceType")>
Public ReadOnly Property RequestConnectionID_ResourceType() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' ResourceType is Nothing when no entry is selected.
Return RequestConnectionID_RequestConnectionLK?.ResourceType
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_ResourceType_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_ResourceType", Result) Then
Result = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_ResourceType_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_ResourceType")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode when Nothing.
			If RequestConnectionID_ResourceType Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "ActivityPlan")>
Public ReadOnly Property RequestConnectionID_ActivityPlan() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' ActivityPlan is read from the lookup entry.
Return RequestConnectionID_RequestConnectionLK?.ActivityPlan
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_ActivityPlan_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_ActivityPlan", Result) Then
Result = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_ActivityPlan_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_ActivityPlan")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Edit mode hides an empty ActivityPlan.
			If RequestConnectionID_ActivityPlan Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
    <VSEditor("tblRequestConnection", "HireRemission")>
Public ReadOnly Property RequestConnectionID_HireRemission() As System.Nullable(Of Guid)
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
' HireRemission passes through from the selected entry.
Return RequestConnectionID_RequestConnectionLK?.HireRemission
End If
End Get
End Property
Public ReadOnly Property RequestConnectionID_HireRemission_Label() As String
Get
Dim Result As String = ""
If Not UserGetLabelDsc("RequestConnectionID_HireRemission", Result) Then
Result = XperiosLanguage.GetLanguageString("HireRemission", "Hire Remission")
End If
Return Result
End Get
End Property
Public ReadOnly Property RequestConnectionID_HireRemission_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID_HireRemission")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeType.Edit
			' Hidden in Edit mode when HireRemission is Nothing.
			If RequestConnectionID_HireRemission Is Nothing Then Return False Else Return True
		Case Else
			Return True
	End Select
End Select
Return False
End Get
End Property
Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    ' When a model is already present, a fresh ServerReplyContext is returned and the server is
    ' not called.
    If ItemModel IsNot Nothing Then Return New ServerReplyContext
    Return Await GetItemAsync(0)
End Function

Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    ' The ID to fetch is read from the current BookingConsent property, which reads the loaded
    ' model.
    Return Await GetItemAsync(BookingConsent, IncludeDependantsMask)
End Function

Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    System.Diagnostics.Debug.WriteLine("BookingConsentViewModel.GetItem: " & ID.ToString())
    ' The mask is stored on the view model before any early return, so later calls see it even
    ' when no load happens.
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequiredAsync reports no update is needed, the method returns a fresh
    ' ServerReplyContext and leaves ItemModel as it is.
    If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
    '--- New item view model ?
    If ParentCollection Is Nothing Then
        ' A standalone item has no collection to share lookups with, so it loads its own before
        ' fetching. The result is stored in LookupsLoaded.
        LookupsLoaded = Await LoadLookupsAsync()
    End If
    ' BeforeGetItem runs after the lookup load and before the server request.
    BeforeGetItem()
    '--- Load data from the server
Dim SR As ServerModelReplyContext(Of BookingConsentModel) = Await New Tortenix.Xperios.DataProxy.BookingConsentProxy(UseMaster, False).GetBookingConsentModelAsync(ID)
    ' A failed reply is returned as it stands, leaving the previous ItemModel in place.
    If SR.Success Then
        ' The server can report success with no model. That case is turned into a failure carrying
        ' a not-found error that names the requested ID.
        If SR.Model Is Nothing Then
            SR.ResultInformation = ""
            SR.Success = False
            SR.ErrorContext = New ErrorContext(String.Format("BookingConsent with ID {0} not found", ID), "", "")
            Return SR.ToServerReplyContext
        Else
            '--- Load this view model with the returned model
            ItemModel = SR.Model
            '--- Load linked tables
            Dim LSR = Await LoadLinkedTablesAsync()
            ' AfterGetItemAsync runs only after the model is assigned and the linked tables are
            ' loaded.
            Dim ASR = Await AfterGetItemAsync()
            ' Modified is cleared last, so a freshly loaded record starts out unmodified.
            Modified = False
        End If
    End If
    ' A successful load reports the proxy's own reply, converted to the general reply type.
    Return SR.ToServerReplyContext
End Function

Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    ' This completes at once with an empty ServerReplyContext; no linked tables are fetched for
    ' this record.
    Return Await Task.FromResult(New ServerReplyContext())
End Function

Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    ' The override behaves the same way, so the LoadLinkedTablesAsync step in GetItemAsync makes
    ' no server call.
    Return Await Task.FromResult(New ServerReplyContext())
End Function

Public Overrides Async Function SaveDataAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim SR As ServerReplyContext
    ' A user-code hook can stop the save before anything is sent to the server.
    SR = Await BeforeUpdateUserCodeAsync()
    If Not SR.Success Then Return SR

    ' The whole current ItemModel is sent through a new BookingConsentProxy built with UseMaster.
    SR = Await New Tortenix.Xperios.DataProxy.BookingConsentProxy(UseMaster, False).UpdateBookingConsentModelAsync(ItemModel)
    If Not SR.Success Then Return SR

    SR = Await AfterUpdateUserCodeAsync()
    ' Modified is cleared only when the after-save hook also succeeds. If the server update
    ' succeeds but that hook fails, the item stays marked as modified.
    If SR.Success Then Modified = False
    Return SR
End Function


Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    If Not LookupsLoaded Then
        ' The flag is set only once the list has arrived. A second call made while the first
        ' is still fetching starts its own fetch.
        ' After ConfigureAwait(False) the rest of this method can continue on a thread-pool
        ' thread instead of the caller's context, and the notifications below are raised from
        ' there.
        Dim SR = Await New Tortenix.Xperios.DataProxy.RequestConnectionProxy(UseMaster, False).RequestConnectionLookupAsync("").ConfigureAwait(False)
        ' On success each returned lookup model is wrapped in an LKRequestConnectionViewModel, and
        ' the new list replaces RequestConnectionLK.
        If SR.Success Then
            Dim RequestConnectionLKList As New List(Of LKRequestConnectionViewModel)
            For Each LKM In SR.ModelList
                RequestConnectionLKList.Add(New LKRequestConnectionViewModel With {.LKRequestConnectionModel = LKM})
            Next
            Me.RequestConnectionLK = RequestConnectionLKList
            LookupsLoaded = True
        Else
            ' On failure an empty list is assigned instead of Nothing, and LookupsLoaded stays
            ' False, so a later call fetches again.
            Me.RequestConnectionLK = New List(Of LKRequestConnectionViewModel)
        End If
        ' These notifications fire on both success and failure, so bound lists refresh either way.
        RaisePropertyChanged("AvailableRequestConnectionLK")
        RaisePropertyChanged("RequestConnectionID_DisplayName")
    End If
    ' LoadLookupsCompletedAsync runs on every call, including when the lookups were already loaded
    ' and no fetch happened.
    Await LoadLookupsCompletedAsync()
    ' Returns whether the list is loaded, so the LookupsLoaded value set by the caller
    ' stays False after a failed fetch.
    Return LookupsLoaded
End Function

End Class
