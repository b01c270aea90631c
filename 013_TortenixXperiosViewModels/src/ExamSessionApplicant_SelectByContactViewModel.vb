' Presents one row of an exam session applicant list, selected by contact, as a bindable item view
' model. Each field of an ExamSessionApplicant_SelectByContactModel appears as a value property
' with label, visibility and tooltip companions, and each date also gets a formatted-text
' companion. Getters read through ItemModel, or return fixed sample values when Bootstrapper
' reports design mode. Setters write through ChangePropertyValue and raise change notifications.
' They then set the dirty flags on the model, on this item and, when Attached, on the owning
' collection, and finally report the prior value to PropertyModified. The parent collection link,
' the Attached flag and ItemModel are the shared state that every wrapper and the parent-view
' properties depend on.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Every value property here follows one pattern: a design-mode branch, a read through ItemModel,
''' and a setter that updates the model and dirty flags. The _Label, _Visible and _ToolTip
''' companions each try a user hook first, keyed by column name, and fall back to a built-in
''' default. Date fields add a _Formatted string, and nullable Guid fields add an _IsChecked
''' Boolean.
''' </summary>
Public Class ExamSessionApplicant_SelectByContactViewModel
    Inherits ListItemBaseViewModel

#Region " View Model Properties "
    ''' <summary>
    ''' Converts ParentListCollection to the concrete collection type. Setters use it to raise the
    ''' collection's Modified flag, and the parent-view properties reach through it. For design-mode
    ''' instances it is never assigned, because the constructor skips the link.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ExamSessionApplicant_SelectByContactViewModelCollection
        Get
            ' The conversion from the stored collection to the concrete return type happens here.
            ' Any object placed in ParentListCollection must therefore be an
            ' ExamSessionApplicant_SelectByContactViewModelCollection, or reading this property
            ' fails.
            Return Me.ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Typed view over ItemModelBase. Every value getter and setter tests it against Nothing first.
    ''' An item without a model therefore reads as type defaults and silently ignores writes,
    ''' including the dirty-flag steps.
    ''' </summary>
    Public Property ItemModel() As ExamSessionApplicant_SelectByContactModel
        Get
            ' ItemModelBase is the single storage slot. Assigning either ItemModel or
            ' ItemModelBase replaces the model that all wrappers read and write.
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As ExamSessionApplicant_SelectByContactModel)
            Me.ItemModelBase = value
        End Set
    End Property
#End Region
#Region "Model Wrapper Properties"

    'ApplicationDateTime
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            ' The empty start value is only a placeholder. UserGetFormattedValue fills
            ' FormattedValue when it returns True, and that text then wins over the built-in
            ' format.
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("ApplicationDateTime", FormattedValue) = False Then
                ' The fallback uses the dd-MMM-yy pattern with CurrentUICulture rather than
                ' CurrentCulture, so the abbreviated month name follows the UI language. The
                ' result is a two-digit day, the culture's short month name and a two-digit year,
                ' joined by hyphens.
                FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Attribute names tblExamSessionApplicant as the source table. The getter returns a fixed date
    ''' in design mode so designers show a sample. Otherwise it returns the model's value. With no
    ''' model it returns Nothing, which for a Date is Date.MinValue, the same value
    ''' ApplicationDateTime_Visible treats as unset.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ApplicationDateTime")> _
    Public Property ApplicationDateTime() As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicationDateTime
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Date)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because afterwards
                ' the model already holds the new date. PropertyModified needs the prior value.
                Dim oldValue = ItemModel.ApplicationDateTime
                ' Notifications fire only when ChangePropertyValue reports True.
                ' ApplicationDateTime_Formatted is raised alongside the date, because its text is
                ' derived from this value and would otherwise stay stale on screen.
                If ChangePropertyValue(ItemModel.ApplicationDateTime, Value, "ApplicationDateTime") Then
                    RaisePropertyChanged("ApplicationDateTime")
                    RaisePropertyChanged("ApplicationDateTime_Formatted")
                End If
                ' The steps from here run whether or not the value actually changed. Assigning the
                ' same date again still marks the model, this item and, when attached, the
                ' collection as modified.
                ItemModel.MarkAsModified()
                ' The collection is flagged only for attached items, so a detached item never
                ' dirties the collection it was created from.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified runs last, after every dirty flag is set, so anything it
                ' triggers sees the item already marked modified.
                PropertyModified("ApplicationDateTime", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplicationDateTime_Label() As String
        Get
            ' UserLabel starts empty and is filled by UserGetLabelDsc when a user-defined label
            ' exists for the ApplicationDateTime key.
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ApplicationDateTime", UserLabel) = False Then
                ' Without a user label, XperiosLanguage is asked for the same key, with
                ' "Application Date Time" as the text used when no language entry is found.
                UserLabel = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility decides the base rule for the field. Never hides, Always
            ' shows, and NotNull shows the field in non-editable modes but, in editable mode, only
            ' when it holds a value.
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' #1/1/0001# is Date.MinValue, the value of an unassigned Date and
                            ' what the getter returns with no model. Under NotNull in editable
                            ' mode, an unset date returns False. The same unset date in any other
                            ' view mode returns True.
                            If ApplicationDateTime = #1/1/0001# Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibility value other than the three handled above hides the field, so
                ' a new enum member defaults to invisible.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("ApplicationDateTime")
            ' In Visual Basic, comparing a string with "" also matches Nothing. A hook that
            ' returns Nothing therefore gets the default text too. The fallback text is not passed
            ' through XperiosLanguage, unlike the label fallback.
            If ToolTip = "" Then ToolTip = "Enter ApplicationDateTime"
            Return ToolTip
        End Get
    End Property

    'ApplicationRef
    <VSEditor("tblExamSessionApplicant", "ApplicationRef", MaxLength:=20)> _
    Public Property ApplicationRef() As String
        Get
            ' In design mode a fixed placeholder string is shown. Otherwise the model's
            ' ApplicationRef is returned, and Nothing when there is no model. The attribute on
            ' this property declares tblExamSessionApplicant with MaxLength 20.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ApplicationRef Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicationRef
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is ignored completely: no model change, no notification and no dirty
            ' flags. An empty string, by contrast, passes this guard, is stored, and marks the
            ' item modified.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.ApplicationRef
                    ' Only ApplicationRef itself is notified on change; no derived property is
                    ' raised here.
                    If ChangePropertyValue(ItemModel.ApplicationRef, Value, "ApplicationRef") Then RaisePropertyChanged("ApplicationRef")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    ' As with the date, the dirty steps and PropertyModified run even when
                    ' ChangePropertyValue reports no change. The recorded old value is the model's
                    ' text before the call.
                    PropertyModified("ApplicationRef", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ApplicationRef_Label() As String
        Get
            Dim UserLabel As String = ""
            ' The label lookup uses the ApplicationRef key, falling back to "Application Ref" when
            ' neither a user label nor a language entry exists.
            If UserGetLabelDsc("ApplicationRef", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' Because Visual Basic string equality treats Nothing as "", both an
                            ' empty reference and a missing model hide the field in editable mode
                            ' under NotNull.
                            If ApplicationRef = "" Then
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
    Public ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("ApplicationRef")
            ' The tooltip default is the literal "Enter ApplicationRef", used when
            ' UserDefinedToolTip gives back empty or Nothing.
            If ToolTip = "" Then ToolTip = "Enter ApplicationRef"
            Return ToolTip
        End Get
    End Property

    'Booker
    <VSEditor("tblExamSessionApplicant", "Booker")> _
    Public Property Booker() As Guid?
        Get
            ' In design mode a fixed Guid is returned. Otherwise the model's nullable Booker is
            ' passed through, and a Guid? without a value is returned when there is no model.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Booker.HasValue = True Then
                        Return ItemModel.Booker
                    Else
                        Return Nothing
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Guid?)
            ' Unlike the string setters, there is no guard on Value. Nothing is accepted and
            ' stored, because a nullable Guid uses it to mean "no booker".
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Booker
                ' On change, Booker_Visible is raised as well, because its NotNull rule reads
                ' Booker.HasValue, which may just have flipped.
                If ChangePropertyValue(ItemModel.Booker, Value, "Booker") Then
                    RaisePropertyChanged("Booker")
                    RaisePropertyChanged("Booker_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' The old nullable value is reported, so a change from no booker to a booker is
                ' recorded with an old value that has no value.
                PropertyModified("Booker", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Booker_Label() As String
        Get
            Dim UserLabel As String = ""
            ' Both the lookup key and the fallback text are "Booker".
            If UserGetLabelDsc("Booker", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return UserLabel
        End Get
    End Property

    Public Property Booker_IsChecked() As Boolean
        Get
            ' True exactly when Booker has a value, which lets a check box show whether any booker
            ' is assigned.
            Return Me.Booker.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' The check state is captured before Booker is reassigned, so PropertyModified later
            ' receives the state the user saw before toggling.
            Dim OldValue As Boolean = Me.Booker.HasValue
            If Value = False Then
                Me.Booker = Nothing
            Else
                Me.Booker = Nothing
            End If
            ' The Booker setter already updates the model and dirty flags and raises Booker
            ' notifications when ItemModel exists. This setter adds notifications for the check
            ' state and visibility, and records the change under Booker_IsChecked, even when
            ' ItemModel is Nothing.
            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")
            PropertyModified("Booker_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' For this nullable Guid, NotNull is tested with HasValue rather than
                            ' an empty-value comparison. An unassigned booker therefore hides the
                            ' field in editable mode.
                            If Me.Booker.HasValue = False Then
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
    Public ReadOnly Property Booker_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("Booker")
            ' The fallback is the literal "Enter Booker", used when UserDefinedToolTip yields
            ' empty or Nothing.
            If ToolTip = "" Then ToolTip = "Enter Booker"
            Return ToolTip
        End Get
    End Property

    'BookerFirstName
    <VSEditor("tblContact", "BookerFirstName", MaxLength:=30)> _
    Public Property BookerFirstName() As String
        Get
            ' The attribute names tblContact, MaxLength 30. The design-mode placeholder
            ' "(FirstName Value)" is the same one the debtor and pupil first-name getters return.
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.BookerFirstName
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored as in the other string setters. Only non-Nothing text reaches the
            ' model and the dirty flags.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.BookerFirstName
                    If ChangePropertyValue(ItemModel.BookerFirstName, Value, "BookerFirstName") Then RaisePropertyChanged("BookerFirstName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    ' The model, this item and, when attached, the collection are already flagged
                    ' before PropertyModified receives the earlier first name.
                    PropertyModified("BookerFirstName", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property BookerFirstName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("BookerFirstName", UserLabel) = False Then
                ' The label uses the prefixed key BookerFirstName, with "Booker First Name" as the
                ' default caption.
                UserLabel = XperiosLanguage.GetLanguageString("BookerFirstName", "Booker First Name")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property BookerFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' Empty or missing first-name text hides the field in editable mode
                            ' under NotNull. Other view modes always show it.
                            If BookerFirstName = "" Then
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
    Public ReadOnly Property BookerFirstName_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then ToolTip = "Enter FirstName"
            Return ToolTip
        End Get
    End Property

    'BookerLastName
    <VSEditor("tblContact", "BookerLastName", MaxLength:=30)> _
    Public Property BookerLastName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns the model's BookerLastName outside design mode, or Nothing when
                    ' there is no model.
                    Return ItemModel.BookerLastName
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing leaves the model untouched and raises nothing. An empty string is stored and
            ' marks the item modified.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.BookerLastName
                    If ChangePropertyValue(ItemModel.BookerLastName, Value, "BookerLastName") Then RaisePropertyChanged("BookerLastName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("BookerLastName", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property BookerLastName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("BookerLastName", UserLabel) = False Then
                ' The label key and default are BookerLastName and "Booker Last Name".
                UserLabel = XperiosLanguage.GetLanguageString("BookerLastName", "Booker Last Name")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property BookerLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' As with the other text fields, the string comparison treats Nothing
                            ' like "", so a missing model hides the field under NotNull in
                            ' editable mode.
                            If BookerLastName = "" Then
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
    Public ReadOnly Property BookerLastName_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then ToolTip = "Enter LastName"
            Return ToolTip
        End Get
    End Property

    'BookerTitle
    <VSEditor("tblContact", "BookerTitle", MaxLength:=10)> _
    Public Property BookerTitle() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Title Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' The attribute declares tblContact with MaxLength 10. Outside design mode the
                    ' model's BookerTitle is returned, or Nothing when there is no model.
                    Return ItemModel.BookerTitle
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Titles follow the same text rule: Nothing is ignored, while any other string,
            ' including "", is written and sets the dirty flags.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.BookerTitle
                    If ChangePropertyValue(ItemModel.BookerTitle, Value, "BookerTitle") Then RaisePropertyChanged("BookerTitle")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("BookerTitle", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property BookerTitle_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("BookerTitle", UserLabel) = False Then
                ' Falls back to "Booker Title" when neither the user label hook nor the language
                ' table supplies a caption for BookerTitle.
                UserLabel = XperiosLanguage.GetLanguageString("BookerTitle", "Booker Title")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property BookerTitle_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' An empty or missing title hides the field only in editable mode
                            ' under NotNull.
                            If BookerTitle = "" Then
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
    Public ReadOnly Property BookerTitle_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("Title")
            If ToolTip = "" Then ToolTip = "Enter Title"
            Return ToolTip
        End Get
    End Property

    'Debtor
    <VSEditor("tblExamSessionApplicant", "Debtor")> _
    Public Property Debtor() As Guid?
        Get
            ' Mirrors Booker. In design mode a fixed Guid is returned; otherwise the model's
            ' nullable Debtor, or no value when there is no model.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Debtor.HasValue = True Then
                        Return ItemModel.Debtor
                    Else
                        Return Nothing
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Guid?)
            ' Nothing is accepted here, because it clears the nullable Debtor. Only a missing
            ' ItemModel stops the write.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Debtor
                ' Debtor_Visible is raised with Debtor, because its NotNull rule depends on
                ' Debtor.HasValue.
                If ChangePropertyValue(ItemModel.Debtor, Value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    RaisePropertyChanged("Debtor_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' The dirty steps and PropertyModified run even when ChangePropertyValue reports
                ' no change, with the prior nullable value passed as the old value.
                PropertyModified("Debtor", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("Debtor", UserLabel) = False Then
                ' The key and the default caption are both "Debtor".
                UserLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return UserLabel
        End Get
    End Property

    Public Property Debtor_IsChecked() As Boolean
        Get
            ' Reflects whether a debtor is assigned: True when Debtor has a value, False
            ' otherwise.
            Return Me.Debtor.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' The prior check state is read before Debtor is reassigned, because Debtor.HasValue
            ' changes once the assignment runs.
            Dim OldValue As Boolean = Me.Debtor.HasValue
            If Value = False Then
                Me.Debtor = Nothing
            Else
                Me.Debtor = Nothing
            End If
            ' The model update and dirty flags come from the Debtor setter. Here only the check
            ' state and visibility are notified, and the change is recorded under
            ' Debtor_IsChecked.
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' HasValue stands in for the empty test. A debtor with no value hides
                            ' the field in editable mode under NotNull.
                            If Me.Debtor.HasValue = False Then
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
    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("Debtor")
            ' The default tooltip is "Enter Debtor" whenever UserDefinedToolTip yields empty text
            ' or Nothing.
            If ToolTip = "" Then ToolTip = "Enter Debtor"
            Return ToolTip
        End Get
    End Property

    'DebtorContactName
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)> _
    Public Property DebtorContactName() As String
        Get
            ' Backed by tblContact with MaxLength 100, the longest text limit declared in this
            ' file.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ContactName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DebtorContactName
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' A Nothing contact name is ignored. Any other string is written through
            ' ChangePropertyValue and marks the item modified.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.DebtorContactName
                    If ChangePropertyValue(ItemModel.DebtorContactName, Value, "DebtorContactName") Then RaisePropertyChanged("DebtorContactName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("DebtorContactName", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorContactName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("DebtorContactName", UserLabel) = False Then
                ' The label key is DebtorContactName, with "Debtor Contact Name" as the default
                ' caption.
                UserLabel = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property DebtorContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' An empty or missing contact name hides the field in editable mode
                            ' under NotNull.
                            If DebtorContactName = "" Then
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
    Public ReadOnly Property DebtorContactName_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("ContactName")
            If ToolTip = "" Then ToolTip = "Enter ContactName"
            Return ToolTip
        End Get
    End Property

    'DebtorFirstName
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)> _
    Public Property DebtorFirstName() As String
        Get
            ' Returns the same first-name placeholder as the other first-name fields in design
            ' mode, and otherwise the model's DebtorFirstName or Nothing.
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DebtorFirstName
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Follows the text rule: only non-Nothing values reach the model and the dirty flags.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.DebtorFirstName
                    If ChangePropertyValue(ItemModel.DebtorFirstName, Value, "DebtorFirstName") Then RaisePropertyChanged("DebtorFirstName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("DebtorFirstName", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorFirstName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("DebtorFirstName", UserLabel) = False Then
                ' Falls back to "Debtor First Name" under the DebtorFirstName key.
                UserLabel = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property DebtorFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' Under NotNull in editable mode, empty or Nothing text hides the
                            ' debtor first name.
                            If DebtorFirstName = "" Then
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
    Public ReadOnly Property DebtorFirstName_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then ToolTip = "Enter FirstName"
            Return ToolTip
        End Get
    End Property

    'DebtorIndividual
    <VSEditor("tblContact", "DebtorIndividual")> _
    Public Property DebtorIndividual() As Boolean
        Get
            ' Boolean field from tblContact. Design mode returns False. With no model, Nothing
            ' converts to False, so a missing model and a non-individual debtor read the same.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DebtorIndividual
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Boolean)
            ' No null guard on Value, since a Boolean always has a value. Only a missing ItemModel
            ' blocks the write.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DebtorIndividual
                ' Only DebtorIndividual is notified, because no derived property of this field
                ' changes with it.
                If ChangePropertyValue(ItemModel.DebtorIndividual, Value, "DebtorIndividual") Then RaisePropertyChanged("DebtorIndividual")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Like the other setters, this runs even when the flag was set to its current
                ' value.
                PropertyModified("DebtorIndividual", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorIndividual_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("DebtorIndividual", UserLabel) = False Then
                ' The label key and default are DebtorIndividual and "Debtor Individual".
                UserLabel = XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property DebtorIndividual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    ' Under NotNull, a Boolean has no empty state, so every view mode shows the
                    ' field. The inner Select therefore has only the Case Else branch.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DebtorIndividual_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("Individual")
            If ToolTip = "" Then ToolTip = "Enter Individual"
            Return ToolTip
        End Get
    End Property

    'DebtorLastName
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)> _
    Public Property DebtorLastName() As String
        Get
            ' Returns the model's DebtorLastName outside design mode, or Nothing when there is no
            ' model.
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DebtorLastName
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored. Empty text is stored and dirties the item.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.DebtorLastName
                    If ChangePropertyValue(ItemModel.DebtorLastName, Value, "DebtorLastName") Then RaisePropertyChanged("DebtorLastName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("DebtorLastName", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorLastName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("DebtorLastName", UserLabel) = False Then
                ' "Debtor Last Name" is the fallback caption under the DebtorLastName key.
                UserLabel = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property DebtorLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' Empty or missing text hides the debtor last name in editable mode
                            ' under NotNull.
                            If DebtorLastName = "" Then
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
    Public ReadOnly Property DebtorLastName_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then ToolTip = "Enter LastName"
            Return ToolTip
        End Get
    End Property

    'DebtorTitle
    <VSEditor("tblContact", "DebtorTitle", MaxLength:=10)> _
    Public Property DebtorTitle() As String
        Get
            ' The attribute gives tblContact with MaxLength 10. Outside design mode the model's
            ' DebtorTitle is returned, or Nothing when there is no model.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Title Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DebtorTitle
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Same text guard: Nothing changes nothing, and other strings are written and dirty
            ' the item.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.DebtorTitle
                    If ChangePropertyValue(ItemModel.DebtorTitle, Value, "DebtorTitle") Then RaisePropertyChanged("DebtorTitle")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("DebtorTitle", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorTitle_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("DebtorTitle", UserLabel) = False Then
                ' Falls back to "Debtor Title" under the DebtorTitle key.
                UserLabel = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property DebtorTitle_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' Empty or missing text hides the debtor title in editable mode under
                            ' NotNull.
                            If DebtorTitle = "" Then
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
    Public ReadOnly Property DebtorTitle_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("Title")
            If ToolTip = "" Then ToolTip = "Enter Title"
            Return ToolTip
        End Get
    End Property

    'EndDate
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' UserGetFormattedValue is tried first under the EndDate key. The fallback formats the
            ' date as dd-MMM-yy with the UI culture.
            If UserGetFormattedValue("EndDate", FormattedValue) = False Then
                FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Attribute ties this date to tblExamSession rather than tblExamSessionApplicant. With no
    ''' model, the getter yields Date.MinValue, which the visibility rule treats as unset.
    ''' </summary>
    <VSEditor("tblExamSession", "EndDate")> _
    Public Property EndDate() As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.EndDate
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Date)
            If ItemModel IsNot Nothing Then
                ' Captured first so that PropertyModified gets the earlier date after
                ' ChangePropertyValue has replaced it.
                Dim oldValue = ItemModel.EndDate
                ' EndDate_Formatted is raised together with EndDate so bound formatted text
                ' refreshes on change.
                If ChangePropertyValue(ItemModel.EndDate, Value, "EndDate") Then
                    RaisePropertyChanged("EndDate")
                    RaisePropertyChanged("EndDate_Formatted")
                End If
                ' Dirty flags are set even when the date did not change. The collection flag is
                ' set only for attached items.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("EndDate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property EndDate_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("EndDate", UserLabel) = False Then
                ' The label key and default are EndDate and "End Date".
                UserLabel = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' An EndDate equal to Date.MinValue counts as empty and hides in
                            ' editable mode under NotNull. In other view modes it shows.
                            If EndDate = #1/1/0001# Then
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
    Public ReadOnly Property EndDate_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("EndDate")
            ' The default tooltip is "Enter EndDate" when UserDefinedToolTip yields empty or
            ' Nothing.
            If ToolTip = "" Then ToolTip = "Enter EndDate"
            Return ToolTip
        End Get
    End Property

    'ExamSession
    <VSEditor("tblExamSession", "ExamSession")> _
    Public Property ExamSession() As Guid
        Get
            ' A non-nullable Guid from tblExamSession. In design mode a fixed Guid is returned;
            ' otherwise the model's value, or the Guid type default when there is no model.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ExamSession
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Guid)
            ' No null guard on Value is possible for a non-nullable Guid. Only a missing model
            ' stops the write.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ExamSession
                ' Only ExamSession is raised on change. There is no _IsChecked companion, because
                ' the value cannot be absent.
                If ChangePropertyValue(ItemModel.ExamSession, Value, "ExamSession") Then RaisePropertyChanged("ExamSession")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Runs after the dirty flags, with the previous Guid as the old value.
                PropertyModified("ExamSession", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ExamSession_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ExamSession", UserLabel) = False Then
                ' The default caption is "Exam Session" under the ExamSession key.
                UserLabel = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ExamSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    ' Under NotNull every view mode shows the field, because a non-nullable Guid
                    ' is never treated as empty here.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamSession_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("ExamSession")
            ' The default tooltip is "Enter ExamSession" when UserDefinedToolTip yields empty or
            ' Nothing.
            If ToolTip = "" Then ToolTip = "Enter ExamSession"
            Return ToolTip
        End Get
    End Property

    'ExamSessionApplicant
    <VSEditor("tblExamSessionApplicant", "ExamSessionApplicant")> _
    Public Property ExamSessionApplicant() As Guid
        Get
            ' The tblExamSessionApplicant column as a non-nullable Guid. Outside design mode the
            ' model's value is returned, or the type default when there is no model.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ExamSessionApplicant
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Guid)
            ' Writes only when a model exists. The value itself is not checked, since a
            ' non-nullable Guid cannot be Nothing.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ExamSessionApplicant
                ' ExamSessionApplicant alone is notified on change.
                If ChangePropertyValue(ItemModel.ExamSessionApplicant, Value, "ExamSessionApplicant") Then RaisePropertyChanged("ExamSessionApplicant")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Dirty flags and PropertyModified follow the same order as the other setters, and
                ' run even if the Guid did not change.
                PropertyModified("ExamSessionApplicant", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ExamSessionApplicant_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ExamSessionApplicant", UserLabel) = False Then
                ' The default caption is "Exam Session Applicant" under the ExamSessionApplicant
                ' key.
                UserLabel = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ExamSessionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    ' As with ExamSession, NotNull always shows this field, in any view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamSessionApplicant_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("ExamSessionApplicant")
            ' The fallback tooltip is "Enter ExamSessionApplicant".
            If ToolTip = "" Then ToolTip = "Enter ExamSessionApplicant"
            Return ToolTip
        End Get
    End Property

    'ExamSessionDsc
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)> _
    Public Property ExamSessionDsc() As String
        Get
            ' Text from tblExamSession with MaxLength 100. In design mode a placeholder is
            ' returned; otherwise the model's ExamSessionDsc, or Nothing.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ExamSessionDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ExamSessionDsc
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored. Any other string, including "", is written and marks the item
            ' modified.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.ExamSessionDsc
                    If ChangePropertyValue(ItemModel.ExamSessionDsc, Value, "ExamSessionDsc") Then RaisePropertyChanged("ExamSessionDsc")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ExamSessionDsc", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ExamSessionDsc_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ExamSessionDsc", UserLabel) = False Then
                ' The default caption is "Exam Session", the same as ExamSession's default, so
                ' without a user label or language entry both fields show the same caption.
                UserLabel = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ExamSessionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' Empty or missing text hides the description in editable mode under
                            ' NotNull.
                            If ExamSessionDsc = "" Then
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
    Public ReadOnly Property ExamSessionDsc_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("ExamSessionDsc")
            ' The default tooltip is "Enter ExamSessionDsc" when UserDefinedToolTip yields empty
            ' or Nothing.
            If ToolTip = "" Then ToolTip = "Enter ExamSessionDsc"
            Return ToolTip
        End Get
    End Property

    'ExamSessionStatus
    <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)> _
    Public Property ExamSessionStatus() As String
        Get
            ' The attribute declares tblExamSession with MaxLength 1. Outside design mode the
            ' model's ExamSessionStatus is returned, or Nothing when there is no model.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ExamSessionStatus Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ExamSessionStatus
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Only non-Nothing status text reaches ChangePropertyValue and the dirty flags.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.ExamSessionStatus
                    If ChangePropertyValue(ItemModel.ExamSessionStatus, Value, "ExamSessionStatus") Then RaisePropertyChanged("ExamSessionStatus")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ExamSessionStatus", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ExamSessionStatus_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ExamSessionStatus", UserLabel) = False Then
                ' Falls back to "Exam Session Status" under the ExamSessionStatus key.
                UserLabel = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ExamSessionStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' An empty or missing status hides the field in editable mode under
                            ' NotNull.
                            If ExamSessionStatus = "" Then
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
    Public ReadOnly Property ExamSessionStatus_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("ExamSessionStatus")
            ' The default tooltip is "Enter ExamSessionStatus" when UserDefinedToolTip yields
            ' empty or Nothing.
            If ToolTip = "" Then ToolTip = "Enter ExamSessionStatus"
            Return ToolTip
        End Get
    End Property

    'PupilFirstName
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)> _
    Public Property PupilFirstName() As String
        Get
            ' The third first-name field, from tblContact with MaxLength 30. Outside design mode
            ' the model's PupilFirstName is returned, or Nothing.
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilFirstName
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored. Non-Nothing text is written and marks the item, and the
            ' collection when attached, as modified.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.PupilFirstName
                    If ChangePropertyValue(ItemModel.PupilFirstName, Value, "PupilFirstName") Then RaisePropertyChanged("PupilFirstName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("PupilFirstName", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("PupilFirstName", UserLabel) = False Then
                ' The label key and default are PupilFirstName and "Pupil First Name".
                UserLabel = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' Empty or missing text hides the pupil first name in editable mode
                            ' under NotNull.
                            If PupilFirstName = "" Then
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
    Public ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then ToolTip = "Enter FirstName"
            Return ToolTip
        End Get
    End Property

    'PupilID
    <VSEditor("tblExamSessionApplicant", "PupilID")> _
    Public Property PupilID() As Guid?
        Get
            ' A nullable Guid from tblExamSessionApplicant. Outside design mode the model's
            ' PupilID is returned, or no value when there is no model.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.PupilID.HasValue = True Then
                        Return ItemModel.PupilID
                    Else
                        Return Nothing
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Guid?)
            ' Nothing is a valid value here and clears the pupil. Only a missing model prevents
            ' the write.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilID
                ' PupilID_Visible is raised with PupilID, because its NotNull rule reads
                ' PupilID.HasValue.
                If ChangePropertyValue(ItemModel.PupilID, Value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' The prior nullable value is reported after the model, the item and, when
                ' attached, the collection are flagged modified.
                PropertyModified("PupilID", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("PupilID", UserLabel) = False Then
                ' The default caption is "Pupil ID" under the PupilID key.
                UserLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return UserLabel
        End Get
    End Property

    Public Property PupilID_IsChecked() As Boolean
        Get
            ' True exactly when a PupilID is assigned. This backs a check box for the optional
            ' pupil link.
            Return Me.PupilID.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' The check state is read before PupilID is reassigned, so the recorded old value is
            ' what was shown before the toggle.
            Dim OldValue As Boolean = Me.PupilID.HasValue
            If Value = False Then
                Me.PupilID = Nothing
            Else
                Me.PupilID = Nothing
            End If
            ' The PupilID setter handles the model and dirty flags. This setter raises the
            ' check-state and visibility notifications and records the change under
            ' PupilID_IsChecked.
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified("PupilID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' HasValue decides emptiness for this nullable Guid. An unassigned
                            ' pupil hides the field in editable mode under NotNull.
                            If Me.PupilID.HasValue = False Then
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
    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("PupilID")
            ' The fallback tooltip is "Enter PupilID".
            If ToolTip = "" Then ToolTip = "Enter PupilID"
            Return ToolTip
        End Get
    End Property

    'PupilLastName
    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)> _
    Public Property PupilLastName() As String
        Get
            ' The pupil last name from tblContact, MaxLength 30. Outside design mode the model's
            ' value is returned, or Nothing when there is no model.
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilLastName
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing leaves the model and the flags untouched. Empty text is stored.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.PupilLastName
                    If ChangePropertyValue(ItemModel.PupilLastName, Value, "PupilLastName") Then RaisePropertyChanged("PupilLastName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("PupilLastName", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("PupilLastName", UserLabel) = False Then
                ' Falls back to "Pupil Last Name" under the PupilLastName key.
                UserLabel = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' Empty or missing text hides the field in editable mode under
                            ' NotNull.
                            If PupilLastName = "" Then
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
    Public ReadOnly Property PupilLastName_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then ToolTip = "Enter LastName"
            Return ToolTip
        End Get
    End Property

    'StartDate
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The StartDate key is tried with UserGetFormattedValue first. Otherwise the date is
            ' formatted as dd-MMM-yy in the current UI culture.
            If UserGetFormattedValue("StartDate", FormattedValue) = False Then
                FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Another tblExamSession date. With no model, the getter returns Date.MinValue, which
    ''' StartDate_Visible treats as unset.
    ''' </summary>
    <VSEditor("tblExamSession", "StartDate")> _
    Public Property StartDate() As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.StartDate
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.StartDate
                ' StartDate_Formatted is raised with StartDate, so formatted text bound to it
                ' follows the new value.
                If ChangePropertyValue(ItemModel.StartDate, Value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                End If
                ' These flags are set regardless of whether ChangePropertyValue reported a change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("StartDate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("StartDate", UserLabel) = False Then
                ' The default caption is "Start Date" under the StartDate key.
                UserLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' A StartDate equal to Date.MinValue hides in editable mode under
                            ' NotNull, but still shows in every other view mode.
                            If StartDate = #1/1/0001# Then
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
    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("StartDate")
            ' The fallback tooltip is "Enter StartDate".
            If ToolTip = "" Then ToolTip = "Enter StartDate"
            Return ToolTip
        End Get
    End Property

    'Status
    <VSEditor("tblExamSessionApplicant", "Status", MaxLength:=1)> _
    Public Property Status() As String
        Get
            ' The applicant's own status from tblExamSessionApplicant, MaxLength 1, as distinct
            ' from ExamSessionStatus on tblExamSession.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Status Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Status
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored. Any other string is written and sets the dirty flags even when
            ' unchanged.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.Status
                    If ChangePropertyValue(ItemModel.Status, Value, "Status") Then RaisePropertyChanged("Status")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("Status", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Status_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("Status", UserLabel) = False Then
                ' The key and default caption are both "Status".
                UserLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityNotNull
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeEditable
                            ' Empty or missing status hides the field only in editable mode under
                            ' NotNull.
                            If Status = "" Then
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
    Public ReadOnly Property Status_ToolTip() As String
        Get
            'UserDefinedToolTip
            Dim ToolTip As String = UserDefinedToolTip("Status")
            ' The default tooltip is "Enter Status" when UserDefinedToolTip yields empty or
            ' Nothing.
            If ToolTip = "" Then ToolTip = "Enter Status"
            Return ToolTip
        End Get
    End Property

#End Region
#Region "Model Wrapper View Properties"

#End Region
#Region "Parent Child View Properties"
    ''' <summary>
    ''' Delegates to the parent collection. It returns Nothing when ParentCollection is Nothing, as
    ''' for design-mode items that never get linked, instead of failing on the member access.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' The item holds no reference of its own to the updateable view model, so its
                ' result always matches the collection's current value.
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same null-guarded delegation as ParentUpdateableViewModel, but for the container view model
    ''' held by the collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property
#End Region
    ''' <summary>
    ''' The ParentCollection parameter shadows the property of the same name. Within the
    ''' constructor, Me.ParentCollection is used to reach the property after the link is stored.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ExamSessionApplicant_SelectByContactViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()
        ' In design mode the collection is not linked, Attached is left unset and the item is not
        ' added to any list. ItemTypeDsc and initialisation still run.
        If Bootstrapper.IsDesignMode = False Then
            'Set your Parent properties
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Constructing with Attach True appends this item to the collection's VmList itself. A
            ' caller that also adds it would list the same item twice.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so both
        ' see it already set.
        Me.ItemTypeDsc = "ExamSessionApplicant_SelectByContacts"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Builds a sample item for designers: a new collection, an item constructed as attached, and
    ''' an empty model assigned through ItemModelBase.
    ''' </summary>
    Public Shared ReadOnly Property ExamSessionApplicant_SelectByContactViewModel_DesignMode() As ExamSessionApplicant_SelectByContactViewModel
        Get
            ' When this runs outside design mode, the Attach argument makes the item add itself to
            ' the new collection's VmList. In design mode the constructor skips that step.
            Dim vm As New ExamSessionApplicant_SelectByContactViewModel(New ExamSessionApplicant_SelectByContactViewModelCollection, True)
            Dim m As New ExamSessionApplicant_SelectByContactModel
            ' The empty model is assigned after construction. In design mode, though, getters
            ' return their fixed samples and do not read it.
            vm.ItemModelBase = m
            Return vm
        End Get
    End Property
End Class
