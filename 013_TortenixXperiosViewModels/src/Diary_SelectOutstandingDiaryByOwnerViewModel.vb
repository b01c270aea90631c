' Turns one typed model row into the bindable fields of a list item. Each field has a value
' property, a label, a visibility rule and a tooltip, and each nullable Guid key also has an
' IsChecked flag. Reads come from the model held in the base class's item slot; in design mode
' they return fixed sample values instead, and with no model they return type defaults. Every
' setter goes through ChangePropertyValue and raises change names only when that call reports a
' change. It then always marks the model, the item and, when attached, the parent collection as
' modified, and records a PropertyModified entry holding the old value. The constructor must link
' the parent collection before any attached edit, because ParentCollection and Attached decide how
' far the modified flag spreads.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' The screen model for one outstanding diary entry, used as a list item. Each field pairs a value
''' property with a label, a visibility rule, a tooltip and, for nullable keys, a checked flag.
''' Every write is recorded for saving.
''' </summary>
Public Class Diary_SelectOutstandingDiaryByOwnerViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' This is a typed view of the base collection reference. It reads Nothing until the
    ''' constructor sets ParentListCollection, which never happens in design mode. If the base holds
    ''' a different collection type, CType throws an InvalidCastException.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As Diary_SelectOutstandingDiaryByOwnerViewModelCollection
        Get
            ' Assigning to the property name sets the Get result in Visual Basic. It is equivalent
            ' to a Return.
            ParentCollection = CType(Me.ParentListCollection, Diary_SelectOutstandingDiaryByOwnerViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' This typed accessor wraps the base model slot. Every field getter and setter below goes
    ''' through it and treats a Nothing model as "no data" or "ignore the write".
    ''' </summary>
    Public Shadows Property ItemModel() As Diary_SelectOutstandingDiaryByOwnerModel
        Get
            ' If the base slot holds a model of another type, this cast throws.
            Return CType(MyBase.ItemModelBase, Diary_SelectOutstandingDiaryByOwnerModel)
        End Get
        Set(value As Diary_SelectOutstandingDiaryByOwnerModel)
            ' Writes go straight to the base slot. They skip ChangePropertyValue, the modified
            ' flags and PropertyModified, and this setter raises no field names, so swapping the
            ' model does not by itself tell bindings such as AcademicYear or AcademicYear_Visible
            ' to re-read.
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The VSEditor attribute carries the two names "tblDiary" and "AcademicYear". The getter and
    ''' setter below never read it, so editing the attribute does not change how the value is stored
    ''' or tracked.
    ''' </summary>
    <VSEditor("tblDiary", "AcademicYear")>
    Public Property AcademicYear() As Guid?
        Get
            ' The designer preview gets a fixed non-Nothing value, so under VisibleWithData the
            ' field is shown in Form view.
            If IsDesignMode() Then
                ' Design mode is tested before the model, so the designer always gets this parsed
                ' constant, even when a model is present, and the model's own value is never read
                ' in that mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Without a model the field reads as Nothing, so in Form view it is treated as empty.
            If ItemModel Is Nothing Then Return Nothing
            ' A model with no academic year gives Nothing here. AcademicYear_IsChecked turns that
            ' into False, and AcademicYear_Visible turns it into hidden in Form view under
            ' VisibleWithData.
            If ItemModel.AcademicYear Is Nothing Then Return Nothing
            ' A set key passes through unchanged. A model holding key K reads as K, so HasValue is
            ' True and the check box bound to AcademicYear_IsChecked shows as ticked.
            Return ItemModel.AcademicYear

        End Get

        Set(value As Guid?)
            ' With no model the write is dropped without a trace. No names are raised, no modified
            ' flag is set and no PropertyModified entry is made, so the caller cannot tell the
            ' assignment was lost.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before the change call, so PropertyModified below is given
            ' the value that was in place before this assignment.
            Dim originalValue = ItemModel.AcademicYear
            ' Change notifications go out only when ChangePropertyValue returns True. The modified
            ' flags below do not depend on that result.
            If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                ' Inside this setter, only the ChangePropertyValue call above can write the model
                ' field, so storing the new key depends on that call. A listener that reads
                ' AcademicYear on this event sees whatever the call left in the model.
                Me.RaisePropertyChanged("AcademicYear")
                ' The visibility flag is raised as well, because in Form view under
                ' VisibleWithData it depends on whether this value is Nothing.
                Me.RaisePropertyChanged("AcademicYear_Visible")
            End If

            ' This block runs whether or not ChangePropertyValue reported a change. Assigning the
            ' same value again still marks the model, this item and an attached parent collection
            ' as modified, and still records a PropertyModified entry.
            ItemModel.MarkAsModified()
            ' Only an attached item flags its parent collection. A detached item, or one built in
            ' design mode, changes only its own Modified flag.
            If Attached Then Me.ParentCollection.Modified = True
            ' The item's own flag is set whether or not the item is attached, so a detached row
            ' still reports itself as edited even though its collection's flag is untouched.
            Me.Modified = True
            ' The entry carries the key captured at the top of this call. Example: key A replaced
            ' by B records A. Assigning B again later records B, because the capture happens on
            ' every call.
            PropertyModified(Of Guid?)("AcademicYear", originalValue, True)

        End Set
    End Property

    ''' <summary>
    ''' The label is rebuilt on every read and never cached. A new user label or language setting
    ''' shows on the next read, but nothing in this class raises AcademicYear_Label to prompt that
    ''' read.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            ' RetValue is handed to UserGetLabelDsc. When that call reports True, RetValue is
            ' returned exactly as the call left it.
            Dim RetValue As String = ""
            ' A user-defined label wins. Otherwise the language lookup is used, with the English
            ' text as the fallback when no translation exists for the key.
            If Me.UserGetLabelDsc("AcademicYear", RetValue) Then Return RetValue
            ' Example: with no user label and no translation for the key "AcademicYear", the label
            ' reads "Academic Year", with the space the property name lacks.
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property

    ''' <summary>
    ''' IsChecked exists only for the nullable keys. The check box can clear a key but can never
    ''' create one, because a True write leaves AcademicYear as it was.
    ''' </summary>
    Public Property AcademicYear_IsChecked() As Boolean
        Get
            ' Checked means a value is present. It follows AcademicYear and has no state of its
            ' own.
            Return Me.AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            ' The old checked state is read before the value is changed, so the record below
            ' compares against the state before the call.
            Dim originalValue As Boolean = Me.AcademicYear.HasValue
            ' Only an unchecking write acts on the data. Example: with no key set, writing True
            ' leaves AcademicYear as Nothing, so reading IsChecked straight afterwards still gives
            ' False.
            If value = False Then
                ' This goes through the AcademicYear setter rather than the model. With a model
                ' present, that setter raises AcademicYear and AcademicYear_Visible when the key
                ' changes and sets every modified flag. With no model it does nothing.
                Me.AcademicYear = Nothing
            End If
            ' Both names are raised on every write, including a True write that changed nothing,
            ' so bound controls re-read the check state and the visibility even when the data is
            ' untouched.
            Me.RaisePropertyChanged("AcademicYear_IsChecked")
            ' A True write never marks the model or the item as modified, because only the
            ' AcademicYear setter does that. The record made below is the only trace such a write
            ' leaves.
            Me.RaisePropertyChanged("AcademicYear_Visible")
            ' This entry is recorded under the _IsChecked name. The AcademicYear setter, when called
            ' above, has already recorded its own entry, so a single change through this property
            ' leaves two PropertyModified records.
            MyBase.PropertyModified(Of Boolean)("AcademicYear_IsChecked", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The answer is worked out afresh on each read from three inputs: the user-code setting, the
    ''' view mode and, in Form view, the current AcademicYear. Nothing is stored between reads.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' Visibility is decided per field by the user-code setting. AlwaysHidden and
            ' AlwaysVisible ignore the data. VisibleWithData hides an empty field only in Form
            ' view. Any other setting hides the field.
            Select Case MyBase.UserCodeCheckVisibility("AcademicYear")
                ' AlwaysHidden wins over the data, so a set key is still hidden, and the ViewMode
                ' check below is never reached for this setting.
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    ' ViewMode is read only in the VisibleWithData branch, so the AlwaysHidden and
                    ' AlwaysVisible settings give the same answer in every view.
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' In Form view an unset AcademicYear is hidden so that empty rows are
                            ' not shown. Other view modes show the field whether it is set or not.
                            If Me.AcademicYear Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            ' Example: in a non-Form view under VisibleWithData, a row whose
                            ' AcademicYear is Nothing still reads as visible.
                            Return True
                    End Select

                ' A setting not listed above, including any enum value added later, hides the
                ' field by default.
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Example: a user tooltip such as "Pick the year" is returned as it is. With none defined, the
    ''' text "Enter AcademicYear" is used.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            ' An empty or Nothing user tooltip both fall back to the fixed text, because in Visual
            ' Basic Nothing compares equal to "".
            Dim toolTip As String = MyBase.UserDefinedToolTip("AcademicYear")
            ' The fallback is built from the raw property name, not the spaced label, so it reads
            ' "Enter AcademicYear" rather than "Enter Academic Year".
            If toolTip = "" Then Return "Enter AcademicYear"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' AcademicYearTerm is read and written independently of AcademicYear. Nothing in this class
    ''' checks that a term key belongs to the year key held on the same item.
    ''' </summary>
    <VSEditor("tblDiary", "AcademicYearTerm")>
    Public Property AcademicYearTerm() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' No model and a model with no term both read as Nothing, so
            ' AcademicYearTerm_IsChecked and AcademicYearTerm_Visible cannot tell the two cases
            ' apart.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.AcademicYearTerm Is Nothing Then Return Nothing
            Return ItemModel.AcademicYearTerm

        End Get

        Set(value As Guid?)
            ' When no model is present, the dropped write leaves both the term and its checked
            ' flag reading as before. No record is made, so nothing will be saved for this write.
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.AcademicYearTerm
            If ChangePropertyValue(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                Me.RaisePropertyChanged("AcademicYearTerm")
                ' The visibility name goes out with the value. Clearing a set term through
                ' AcademicYearTerm_IsChecked therefore raises AcademicYearTerm_Visible twice: once
                ' here and once in the IsChecked setter.
                Me.RaisePropertyChanged("AcademicYearTerm_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' When the term is cleared through AcademicYearTerm_IsChecked, this line records the
            ' old term under "AcademicYearTerm" first, and the checked flag's own entry follows
            ' it.
            PropertyModified(Of Guid?)("AcademicYearTerm", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property AcademicYearTerm_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Academic Year Term".
            Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
        End Get
    End Property

    Public Property AcademicYearTerm_IsChecked() As Boolean
        Get
            ' This reads through the AcademicYearTerm property, so in design mode it reports True
            ' from the sample value regardless of any model.
            Return Me.AcademicYearTerm.HasValue
        End Get
        Set(value As Boolean)
            ' Example: unchecking a set term records True as the old checked state. Unchecking a
            ' term that was already missing records False, even though nothing in the model
            ' changed.
            Dim originalValue As Boolean = Me.AcademicYearTerm.HasValue
            ' The comparison with False means every True write skips the clear. No path in this
            ' setter assigns a new term.
            If value = False Then
                Me.AcademicYearTerm = Nothing
            End If
            Me.RaisePropertyChanged("AcademicYearTerm_IsChecked")
            Me.RaisePropertyChanged("AcademicYearTerm_Visible")
            MyBase.PropertyModified(Of Boolean)("AcademicYearTerm_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility is looked up by the literal string "AcademicYearTerm".
            ' Renaming the property without changing this string would look up the setting under
            ' the old name.
            Select Case MyBase.UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: in Form view under VisibleWithData, a term that reads as
                            ' Nothing hides this field, and any term that is present shows it.
                            If Me.AcademicYearTerm Is Nothing Then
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

    Public ReadOnly Property AcademicYearTerm_ToolTip() As String
        Get
            ' The key used here matches the property name. Compare ServiceTypeCategoryInt_ToolTip,
            ' which looks up a shorter key.
            Dim toolTip As String = MyBase.UserDefinedToolTip("AcademicYearTerm")
            If toolTip = "" Then Return "Enter AcademicYearTerm"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 sits on the attribute only. The setter passes longer strings to
    ''' ChangePropertyValue unchanged, so "AB" is not cut to "A" in this class.
    ''' </summary>
    <VSEditor("", "ActivityPlanStatus", MaxLength:=1)>
    Public Property ActivityPlanStatus() As String
        Get
            If IsDesignMode() Then
                ' The design sample is fixed, non-empty text, so in the designer the status is
                ' never empty and the field shows in Form view under VisibleWithData.
                Return "(ActivityPlanStatus Value)"
            End If

            ' Without a model, string fields read as Nothing. The Visible check still works
            ' because Nothing compares equal to "".
            If ItemModel Is Nothing Then Return Nothing
            ' The model string is returned as held, without trimming. A status of a single space
            ' is not equal to "", so it counts as data in ActivityPlanStatus_Visible.
            Return ItemModel.ActivityPlanStatus
        End Get

        Set(value As String)
            ' Nothing is ignored. It does not clear the field and does not mark anything modified.
            ' To clear the field, assign "".
            If value Is Nothing Then Exit Property
            ' The Nothing check comes before the model check, so assigning Nothing is ignored even
            ' when a model exists.
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.ActivityPlanStatus
            ' Unlike ActivityPlanType, this setter raises only the value name. A binding on
            ' ActivityPlanStatus_Visible is not notified when the status becomes empty and picks
            ' up the change only on its next read.
            If ChangePropertyValue(ItemModel.ActivityPlanStatus, value, "ActivityPlanStatus") Then
                Me.RaisePropertyChanged("ActivityPlanStatus")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The old status is recorded as a String. Example: changing "A" to "" records "A", and
            ' ActivityPlanStatus_Visible then reads False in Form view under VisibleWithData.
            PropertyModified(Of String)("ActivityPlanStatus", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property ActivityPlanStatus_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("ActivityPlanStatus", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Activity Plan Status".
            Return XperiosLanguage.GetLanguageString("ActivityPlanStatus", "Activity Plan Status")
        End Get
    End Property

    Public ReadOnly Property ActivityPlanStatus_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlanStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' In Visual Basic, comparing Nothing with "" gives True. So both a
                            ' missing status and an empty status hide the field in Form view.
                            If Me.ActivityPlanStatus = "" Then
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

    Public ReadOnly Property ActivityPlanStatus_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("ActivityPlanStatus")
            ' A user tooltip made of a single space is kept as it is, because " " is not equal to
            ' "". Only an empty or Nothing tooltip falls back to "Enter ActivityPlanStatus".
            If toolTip = "" Then Return "Enter ActivityPlanStatus"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute's first name here is "tblActivityRate", unlike most fields in this class. The
    ''' getter and setter still read and write the same item model as every other field.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public Property ActivityPlanType() As String
        Get
            If IsDesignMode() Then
                Return "(ActivityPlanType Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            ' The value is returned as held. Nothing and "" both make ActivityPlanType_Visible
            ' read False in Form view under VisibleWithData.
            Return ItemModel.ActivityPlanType
        End Get

        Set(value As String)
            ' Assign "" rather than Nothing to clear the type. "" passes this check and goes on to
            ' ChangePropertyValue.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.ActivityPlanType
            If ChangePropertyValue(ItemModel.ActivityPlanType, value, "ActivityPlanType") Then
                Me.RaisePropertyChanged("ActivityPlanType")
                ' ActivityPlanType also raises its visibility flag, because in Form view an empty
                ' type hides the field.
                Me.RaisePropertyChanged("ActivityPlanType_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The modified flags and this record follow even when ChangePropertyValue reports no
            ' change. Example: assigning "B" when the type is already "B" still records "B" and
            ' marks the item.
            PropertyModified(Of String)("ActivityPlanType", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property ActivityPlanType_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("ActivityPlanType", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Activity Plan Type".
            Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' This check reads the ActivityPlanType property. In design mode that
                            ' gives the non-empty sample text, so the designer shows this field in
                            ' Form view under VisibleWithData.
                            If Me.ActivityPlanType = "" Then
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

    Public ReadOnly Property ActivityPlanType_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("ActivityPlanType")
            If toolTip = "" Then Return "Enter ActivityPlanType"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This key is kept apart from AcademicYear. Both are nullable keys on the same row, and
    ''' neither setter reads or writes the other.
    ''' </summary>
    <VSEditor("tblDiary", "ActivityPlanYear")>
    Public Property ActivityPlanYear() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ActivityPlanYear Is Nothing Then Return Nothing
            Return ItemModel.ActivityPlanYear

        End Get

        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.ActivityPlanYear
            If ChangePropertyValue(ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                Me.RaisePropertyChanged("ActivityPlanYear")
                ' The visibility name is raised with the value, so a Form view can hide or show
                ' the field as soon as the key is set or cleared.
                Me.RaisePropertyChanged("ActivityPlanYear_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The type argument is Guid?, so a key that was Nothing before the write is recorded
            ' as Nothing rather than as a default Guid.
            PropertyModified(Of Guid?)("ActivityPlanYear", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("ActivityPlanYear", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Activity Plan Year".
            Return XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
        End Get
    End Property

    Public Property ActivityPlanYear_IsChecked() As Boolean
        Get
            Return Me.ActivityPlanYear.HasValue
        End Get
        Set(value As Boolean)
            ' This reads through the property. With no model, the old state is False, and the
            ' clear below is dropped by the ActivityPlanYear setter's own model check.
            Dim originalValue As Boolean = Me.ActivityPlanYear.HasValue
            If value = False Then
                ' Example trace with key K set and the box unchecked: the ActivityPlanYear setter
                ' records K under "ActivityPlanYear" and raises ActivityPlanYear and
                ' ActivityPlanYear_Visible. This setter then raises ActivityPlanYear_IsChecked and
                ' ActivityPlanYear_Visible and records True.
                Me.ActivityPlanYear = Nothing
            End If
            Me.RaisePropertyChanged("ActivityPlanYear_IsChecked")
            Me.RaisePropertyChanged("ActivityPlanYear_Visible")
            MyBase.PropertyModified(Of Boolean)("ActivityPlanYear_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.ActivityPlanYear Is Nothing Then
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

    Public ReadOnly Property ActivityPlanYear_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("ActivityPlanYear")
            ' Example: with no user tooltip defined, the text reads "Enter ActivityPlanYear".
            If toolTip = "" Then Return "Enter ActivityPlanYear"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a read-only view of AdhocPayment with no setter of its own. Edits go through
    ''' AdhocPayment, and the text is rebuilt from the current amount on each read.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Formatted() As String
        Get
            ' RetString is passed to UserGetFormattedValue. When that call reports True, RetString
            ' is returned exactly as the call left it.
            Dim RetString As String = ""
            ' A user-defined format takes priority. The standard currency text is used only when
            ' UserGetFormattedValue returns False.
            If Me.UserGetFormattedValue("AdhocPayment", RetString) = True Then Return RetString
            ' Without a user format, the value is shown in the current culture's currency format.
            ' For example, 12.5 shows as "£12.50" under en-GB and "$12.50" under en-US.
            Return String.Format("{0:c}", Me.AdhocPayment)
        End Get
    End Property

    ''' <summary>
    ''' The amount is a Decimal, not a nullable type, so it can read as zero but never as missing.
    ''' Zero also hides the field in Form view under VisibleWithData.
    ''' </summary>
    <VSEditor("tblDiary", "AdhocPayment")>
    Public Property AdhocPayment() As Decimal
        Get
            If IsDesignMode() Then
                ' The design sample 1D is not zero, so the designer shows the field, and the
                ' formatted text shows one currency unit, such as "$1.00" under en-US.
                Return 1D
            End If

            ' Returning Nothing from a Decimal property gives 0D. A missing model therefore reads
            ' as a zero payment and hides the field in Form view.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AdhocPayment
        End Get

        Set(value As Decimal)
            ' A write with no model also leaves AdhocPayment_Formatted as it was, because nothing
            ' is raised.
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.AdhocPayment
            If ChangePropertyValue(ItemModel.AdhocPayment, value, "AdhocPayment") Then
                Me.RaisePropertyChanged("AdhocPayment")
                ' The formatted text is raised together with the value, so bound currency displays
                ' refresh on the same change.
                Me.RaisePropertyChanged("AdhocPayment_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: 10.00 replaced by 12.50 records 10.00 as the old Decimal.
            ' AdhocPayment_Visible is not raised here, even though a change to or from zero
            ' changes its answer in Form view.
            PropertyModified(Of Decimal)("AdhocPayment", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property AdhocPayment_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("AdhocPayment", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Adhoc Payment".
            Return XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
        End Get
    End Property

    Public ReadOnly Property AdhocPayment_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' A payment of exactly zero counts as no data and is hidden in Form
                            ' view, even when the zero was entered on purpose.
                            If Me.AdhocPayment = 0D Then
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

    Public ReadOnly Property AdhocPayment_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("AdhocPayment")
            If toolTip = "" Then Return "Enter AdhocPayment"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a plain Boolean, so unlike the nullable keys it has no IsChecked companion; the
    ''' value itself is the check state.
    ''' </summary>
    <VSEditor("tblDiary", "AllDayEvent")>
    Public Property AllDayEvent() As Boolean
        Get
            If IsDesignMode() Then
                ' The design sample is False, and AllDayEvent_Visible still treats False as data,
                ' so the designer shows the field.
                Return False
            End If

            ' Returning Nothing from a Boolean property gives False. Without a model, this flag
            ' reads as not set.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AllDayEvent
        End Get

        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.AllDayEvent
            ' ChangePropertyValue decides whether AllDayEvent is raised. Example: writing True
            ' over True raises nothing, yet still marks everything as modified and records True as
            ' the old value.
            If ChangePropertyValue(ItemModel.AllDayEvent, value, "AllDayEvent") Then
                Me.RaisePropertyChanged("AllDayEvent")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Boolean)("AllDayEvent", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property AllDayEvent_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("AllDayEvent", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "All Day Event".
            Return XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
        End Get
    End Property

    Public ReadOnly Property AllDayEvent_Visible() As Boolean
        Get
            ' Both view-mode branches under VisibleWithData return True, so the view mode has no
            ' effect on this field and only the user-code setting can hide it.
            Select Case MyBase.UserCodeCheckVisibility("AllDayEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Under VisibleWithData a Boolean is shown in every view mode, because
                            ' False still counts as data.
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property AllDayEvent_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("AllDayEvent")
            ' Example: with no user tooltip, the text reads "Enter AllDayEvent".
            If toolTip = "" Then Return "Enter AllDayEvent"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' In design mode the getter returns the parsed sample, so Assessment_IsChecked reads True and
    ''' Assessment_Visible shows the field in Form view under VisibleWithData.
    ''' </summary>
    <VSEditor("tblDiary", "Assessment")>
    Public Property Assessment() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Until a model is assigned, all Assessment companions behave as if no assessment were
            ' set: IsChecked reads False and the Form-view field is hidden under VisibleWithData.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Assessment Is Nothing Then Return Nothing
            Return ItemModel.Assessment

        End Get

        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Assessment
            If ChangePropertyValue(ItemModel.Assessment, value, "Assessment") Then
                Me.RaisePropertyChanged("Assessment")
                Me.RaisePropertyChanged("Assessment_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)("Assessment", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property Assessment_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Assessment", RetValue) Then Return RetValue
            ' Both the lookup key and the fallback text are "Assessment", so this nullable key's
            ' default label needs no added spaces.
            Return XperiosLanguage.GetLanguageString("Assessment", "Assessment")
        End Get
    End Property

    Public Property Assessment_IsChecked() As Boolean
        Get
            ' The checked state is never stored. After another caller writes Nothing to
            ' Assessment, this reads False without its own setter ever having run.
            Return Me.Assessment.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.Assessment.HasValue
            ' Only False clears the key. Writing True is still recorded under
            ' "Assessment_IsChecked" with the old state, so the record list can hold entries where
            ' nothing in the model changed.
            If value = False Then
                Me.Assessment = Nothing
            End If
            Me.RaisePropertyChanged("Assessment_IsChecked")
            Me.RaisePropertyChanged("Assessment_Visible")
            MyBase.PropertyModified(Of Boolean)("Assessment_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property Assessment_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Assessment")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.Assessment Is Nothing Then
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

    Public ReadOnly Property Assessment_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Assessment")
            If toolTip = "" Then Return "Enter Assessment"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is an Integer with no checked flag. Zero is the only value treated as empty, so a
    ''' negative allowance such as -5 still shows in Form view.
    ''' </summary>
    <VSEditor("tblDiary", "BreakAllowance")>
    Public Property BreakAllowance() As Integer
        Get
            If IsDesignMode() Then
                ' The sample value 1 is not zero, so the designer shows this field under
                ' VisibleWithData in Form view.
                Return 1
            End If

            If ItemModel Is Nothing Then Return Nothing
            ' Returning Nothing from an Integer property gives 0. A missing model therefore hides
            ' the field in Form view.
            Return ItemModel.BreakAllowance
        End Get

        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.BreakAllowance
            ' Only BreakAllowance is raised on a change. BreakAllowance_Visible, whose Form-view
            ' answer depends on zero, is not raised by this setter.
            If ChangePropertyValue(ItemModel.BreakAllowance, value, "BreakAllowance") Then
                Me.RaisePropertyChanged("BreakAllowance")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: 30 changed to 0 records 30 as the old value. On the next read,
            ' BreakAllowance_Visible gives False in Form view under VisibleWithData.
            PropertyModified(Of Integer)("BreakAllowance", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property BreakAllowance_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("BreakAllowance", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Break Allowance".
            Return XperiosLanguage.GetLanguageString("BreakAllowance", "Break Allowance")
        End Get
    End Property

    Public ReadOnly Property BreakAllowance_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("BreakAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Zero counts as no allowance, so the field is hidden in Form view
                            ' under VisibleWithData.
                            If Me.BreakAllowance = 0 Then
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

    Public ReadOnly Property BreakAllowance_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("BreakAllowance")
            If toolTip = "" Then Return "Enter BreakAllowance"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable key like the year keys. Clearing it by assigning Nothing here, or by
    ''' writing False to CentreID_IsChecked, ends in the same ChangePropertyValue call.
    ''' </summary>
    <VSEditor("tblDiary", "CentreID")>
    Public Property CentreID() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.CentreID Is Nothing Then Return Nothing
            Return ItemModel.CentreID

        End Get

        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.CentreID
            If ChangePropertyValue(ItemModel.CentreID, value, "CentreID") Then
                Me.RaisePropertyChanged("CentreID")
                Me.RaisePropertyChanged("CentreID_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)("CentreID", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property CentreID_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("CentreID", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Centre ID", with a
            ' space the property name lacks.
            Return XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
        End Get
    End Property

    Public Property CentreID_IsChecked() As Boolean
        Get
            Return Me.CentreID.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.CentreID.HasValue
            If value = False Then
                ' Assigning through the property rather than the model keeps this class's
                ' tracking. Writing ItemModel.CentreID directly would skip the raises, the flags
                ' and the PropertyModified record made here.
                Me.CentreID = Nothing
            End If
            Me.RaisePropertyChanged("CentreID_IsChecked")
            Me.RaisePropertyChanged("CentreID_Visible")
            MyBase.PropertyModified(Of Boolean)("CentreID_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property CentreID_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' For a Guid?, Is Nothing tests for a missing value, so any key that
                            ' is present shows the field in Form view under VisibleWithData.
                            If Me.CentreID Is Nothing Then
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

    Public ReadOnly Property CentreID_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("CentreID")
            If toolTip = "" Then Return "Enter CentreID"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is an Integer code. Nothing in this class maps codes to text, so the property returns
    ''' the number itself.
    ''' </summary>
    <VSEditor("tblDiary", "ContactCategory")>
    Public Property ContactCategory() As Integer
        Get
            If IsDesignMode() Then
                ' The sample value 1 is not zero, so the designer shows this field in Form view
                ' under VisibleWithData.
                Return 1
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactCategory
        End Get

        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.ContactCategory
            ' Only ContactCategory is raised here. ContactCategory_Visible shows a move to or from
            ' 0 only when it is read again.
            If ChangePropertyValue(ItemModel.ContactCategory, value, "ContactCategory") Then
                Me.RaisePropertyChanged("ContactCategory")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Integer)("ContactCategory", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property ContactCategory_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("ContactCategory", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Contact Category".
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Category 0 counts as unset and is hidden in Form view under
                            ' VisibleWithData.
                            If Me.ContactCategory = 0 Then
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

    Public ReadOnly Property ContactCategory_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("ContactCategory")
            If toolTip = "" Then Return "Enter ContactCategory"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The text is rebuilt from Cost on every read. A user format under the key "Cost" is tried
    ''' first, and the currency format is used only when that lookup reports False.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim RetString As String = ""
            If Me.UserGetFormattedValue("Cost", RetString) = True Then Return RetString
            ' Example: a Cost of 1234.5 under en-US gives "$1,234.50". With no model, Cost reads
            ' as zero and this gives "$0.00".
            Return String.Format("{0:c}", Me.Cost)
        End Get
    End Property

    ''' <summary>
    ''' This Decimal is independent of AdhocPayment. Nothing in this class adds, compares or derives
    ''' one amount from the other.
    ''' </summary>
    <VSEditor("tblDiary", "Cost")>
    Public Property Cost() As Decimal
        Get
            If IsDesignMode() Then
                Return 1D
            End If

            ' Returning Nothing from this Decimal getter gives 0D, so with no model both
            ' Cost_Visible in Form view and Cost_Formatted treat the row as having no cost.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Cost
        End Get

        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Cost
            If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                Me.RaisePropertyChanged("Cost")
                ' Cost_Formatted is raised with Cost, so the currency text stays in step with the
                ' value.
                Me.RaisePropertyChanged("Cost_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: 20 replaced by 25 records 20 as the old Decimal. The record and the flags
            ' follow even when ChangePropertyValue reports no change.
            PropertyModified(Of Decimal)("Cost", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property Cost_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Cost", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property

    Public ReadOnly Property Cost_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' A zero Cost counts as empty in Form view under VisibleWithData.
                            If Me.Cost = 0D Then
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

    Public ReadOnly Property Cost_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Cost")
            If toolTip = "" Then Return "Enter Cost"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The 1000 limit is declared on the attribute only. This setter passes the value to the model
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblDiary", "Description", MaxLength:=1000)>
    Public Property Description() As String
        Get
            ' The sample text is not empty, so Description_Visible shows the field in the designer
            ' under VisibleWithData.
            If IsDesignMode() Then
                Return "(Description Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Description
        End Get

        Set(value As String)
            ' Nothing is ignored, so a description cannot be cleared by assigning Nothing. Assign
            ' "" to clear it.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Description
            ' Only Description is raised. Description_Visible is worked out again only when it is
            ' next read.
            If ChangePropertyValue(ItemModel.Description, value, "Description") Then
                Me.RaisePropertyChanged("Description")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The old description is recorded as it was, which may be Nothing. A later write of ""
            ' then records that Nothing as the original value.
            PropertyModified(Of String)("Description", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property Description_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Description", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("Description", "Description")
        End Get
    End Property

    Public ReadOnly Property Description_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Both an empty description and a Nothing description hide the field
                            ' in Form view.
                            If Me.Description = "" Then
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

    Public ReadOnly Property Description_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Description")
            If toolTip = "" Then Return "Enter Description"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 is carried by the attribute only. The setter below does not shorten longer
    ''' text.
    ''' </summary>
    <VSEditor("tblDiary", "DiaryEntryType", MaxLength:=1)>
    Public Property DiaryEntryType() As String
        Get
            If IsDesignMode() Then
                Return "(DiaryEntryType Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DiaryEntryType
        End Get

        Set(value As String)
            ' Example: assigning Nothing to a type of "X" leaves "X" in place and the modified
            ' flags as they were. Assigning "" empties the type and hides the field in Form view
            ' under VisibleWithData.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.DiaryEntryType
            If ChangePropertyValue(ItemModel.DiaryEntryType, value, "DiaryEntryType") Then
                Me.RaisePropertyChanged("DiaryEntryType")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("DiaryEntryType", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property DiaryEntryType_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("DiaryEntryType", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DiaryEntryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: a type of "" or Nothing hides the field in Form view, and a
                            ' type of "X" shows it.
                            If Me.DiaryEntryType = "" Then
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

    Public ReadOnly Property DiaryEntryType_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("DiaryEntryType")
            If toolTip = "" Then Return "Enter DiaryEntryType"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a non-nullable Guid with a tracked setter like every other field. Nothing in this
    ''' class makes it read-only.
    ''' </summary>
    <VSEditor("tblDiary", "DiaryID")>
    Public Property DiaryID() As Guid
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Returning Nothing from a non-nullable Guid gives the default Guid value, not
            ' Nothing. This key can never read as unset.
            If ItemModel Is Nothing Then Return Nothing
            ' The model's value is returned as it stands, with no check, because a non-nullable
            ' Guid always holds some value.
            Return ItemModel.DiaryID
        End Get

        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.DiaryID
            ' No DiaryID_Visible raise is needed, because that property's answer never depends on
            ' this value.
            If ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID") Then
                Me.RaisePropertyChanged("DiaryID")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The type argument is Guid, not Guid?, matching the property type, so the recorded
            ' old value is always a Guid and never Nothing.
            PropertyModified(Of Guid)("DiaryID", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property DiaryID_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("DiaryID", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Diary ID".
            Return XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
        End Get
    End Property

    Public ReadOnly Property DiaryID_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' The key is non-nullable, so under VisibleWithData it is shown in
                            ' every view mode.
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("DiaryID")
            If toolTip = "" Then Return "Enter DiaryID"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is an Integer in which zero counts as empty for visibility. There is no checked flag,
    ''' so a duration cannot be marked as missing other than by setting it to 0.
    ''' </summary>
    <VSEditor("tblDiary", "Duration")>
    Public Property Duration() As Integer
        Get
            If IsDesignMode() Then
                ' The sample value 1 keeps the field visible in the designer under VisibleWithData
                ' in Form view.
                Return 1
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Duration
        End Get

        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Duration
            If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
                Me.RaisePropertyChanged("Duration")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: 60 changed to 45 records 60 as the old Integer, even when the write comes
            ' from a binding that repeats the same value.
            PropertyModified(Of Integer)("Duration", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property Duration_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Duration", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("Duration", "Duration")
        End Get
    End Property

    Public ReadOnly Property Duration_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' A zero Duration counts as empty and is hidden in Form view under
                            ' VisibleWithData.
                            If Me.Duration = 0 Then
                                ' Example: a Duration of -15 is not zero, so it shows in Form
                                ' view. Only exactly 0 hides the field.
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

    Public ReadOnly Property Duration_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Duration")
            If toolTip = "" Then Return "Enter Duration"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute's first name here is "tblActivityPlanYear", and MaxLength:=1 is metadata only.
    ''' The property reads and writes the same item model as the rest.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Frequency", MaxLength:=1)>
    Public Property Frequency() As String
        Get
            If IsDesignMode() Then
                Return "(Frequency Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Frequency
        End Get

        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Frequency
            If ChangePropertyValue(ItemModel.Frequency, value, "Frequency") Then
                Me.RaisePropertyChanged("Frequency")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("Frequency", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property Frequency_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Frequency", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("Frequency", "Frequency")
        End Get
    End Property

    Public ReadOnly Property Frequency_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: a Frequency of " " shows the field in Form view, because a
                            ' space is not equal to "". Nothing or "" hides it.
                            If Me.Frequency = "" Then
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

    Public ReadOnly Property Frequency_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Frequency")
            If toolTip = "" Then Return "Enter Frequency"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Example: a 300-character location reaches ChangePropertyValue unchanged. The 250 on the
    ''' attribute is not checked in this class.
    ''' </summary>
    <VSEditor("tblDiary", "Location", MaxLength:=250)>
    Public Property Location() As String
        Get
            If IsDesignMode() Then
                Return "(Location Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Location
        End Get

        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Location
            ' Only Location is raised on a change. SubLocation is a separate field and is not
            ' touched by this setter.
            If ChangePropertyValue(ItemModel.Location, value, "Location") Then
                Me.RaisePropertyChanged("Location")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("Location", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property Location_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Location", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("Location", "Location")
        End Get
    End Property

    Public ReadOnly Property Location_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Location")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.Location = "" Then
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

    Public ReadOnly Property Location_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Location")
            If toolTip = "" Then Return "Enter Location"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' MadeUp and MakeUp are separate Booleans with separate model fields, change keys and labels.
    ''' Setting one never reads or changes the other.
    ''' </summary>
    <VSEditor("tblDiary", "MadeUp")>
    Public Property MadeUp() As Boolean
        Get
            If IsDesignMode() Then
                ' The design sample False still counts as data, so MadeUp_Visible shows the field
                ' in the designer.
                Return False
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.MadeUp
        End Get

        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.MadeUp
            If ChangePropertyValue(ItemModel.MadeUp, value, "MadeUp") Then
                Me.RaisePropertyChanged("MadeUp")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Boolean)("MadeUp", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property MadeUp_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("MadeUp", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
        End Get
    End Property

    Public ReadOnly Property MadeUp_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MadeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Under VisibleWithData, both branches return True for this Boolean,
                            ' so False is shown just like True.
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property MadeUp_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("MadeUp")
            If toolTip = "" Then Return "Enter MadeUp"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The change key, label key and tooltip key are all "MakeUp", so a user label set for "MadeUp"
    ''' does not apply here.
    ''' </summary>
    <VSEditor("tblDiary", "MakeUp")>
    Public Property MakeUp() As Boolean
        Get
            If IsDesignMode() Then
                Return False
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.MakeUp
        End Get

        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.MakeUp
            ' Example: writing True over False lets ChangePropertyValue report a change and raise
            ' MakeUp. The old False is then recorded below.
            If ChangePropertyValue(ItemModel.MakeUp, value, "MakeUp") Then
                Me.RaisePropertyChanged("MakeUp")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Boolean)("MakeUp", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property MakeUp_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("MakeUp", RetValue) Then Return RetValue
            ' Example: with no user label or translation, the label reads "Make Up".
            Return XperiosLanguage.GetLanguageString("MakeUp", "Make Up")
        End Get
    End Property

    Public ReadOnly Property MakeUp_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MakeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property MakeUp_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("MakeUp")
            If toolTip = "" Then Return "Enter MakeUp"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Owner is a non-nullable Guid that is changed like any other field. Its setter does not move
    ''' the item between collections.
    ''' </summary>
    <VSEditor("tblDiary", "Owner")>
    Public Property Owner() As Guid
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Owner is a non-nullable Guid, so a missing model gives the default Guid value here,
            ' not Nothing.
            If ItemModel Is Nothing Then Return Nothing
            ' The model's value is returned directly. With a model present, Owner reads as
            ' whatever the model holds.
            Return ItemModel.Owner
        End Get

        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Owner
            ' Changing Owner leaves the item's place in VmList as it is, because only the
            ' constructor adds items to that list.
            If ChangePropertyValue(ItemModel.Owner, value, "Owner") Then
                Me.RaisePropertyChanged("Owner")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid)("Owner", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property Owner_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Owner", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("Owner", "Owner")
        End Get
    End Property

    Public ReadOnly Property Owner_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Owner is shown in every view mode under VisibleWithData, because the
                            ' value can never be Nothing.
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Owner_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Owner")
            If toolTip = "" Then Return "Enter Owner"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 is attribute metadata only, and the setter passes the value through as given.
    ''' </summary>
    <VSEditor("tblDiary", "PaymentType", MaxLength:=1)>
    Public Property PaymentType() As String
        Get
            If IsDesignMode() Then
                Return "(PaymentType Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PaymentType
        End Get

        Set(value As String)
            ' Nothing is ignored here too. Example: assigning Nothing to a payment type of "C"
            ' keeps "C" and marks nothing as modified.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.PaymentType
            If ChangePropertyValue(ItemModel.PaymentType, value, "PaymentType") Then
                Me.RaisePropertyChanged("PaymentType")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("PaymentType", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property PaymentType_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("PaymentType", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
        End Get
    End Property

    Public ReadOnly Property PaymentType_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PaymentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: a payment type of "" hides the field in Form view under
                            ' VisibleWithData, and "C" shows it.
                            If Me.PaymentType = "" Then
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

    Public ReadOnly Property PaymentType_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("PaymentType")
            If toolTip = "" Then Return "Enter PaymentType"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable key with the same checked and visibility wiring as the other Guid?
    ''' fields. Clearing it through RegisterKey_IsChecked leaves two PropertyModified records.
    ''' </summary>
    <VSEditor("tblDiary", "RegisterKey")>
    Public Property RegisterKey() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.RegisterKey Is Nothing Then Return Nothing
            Return ItemModel.RegisterKey

        End Get

        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.RegisterKey
            If ChangePropertyValue(ItemModel.RegisterKey, value, "RegisterKey") Then
                Me.RaisePropertyChanged("RegisterKey")
                ' The visibility name is raised only when ChangePropertyValue reports a change, so
                ' assigning the same key again raises neither name.
                Me.RaisePropertyChanged("RegisterKey_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)("RegisterKey", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property RegisterKey_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("RegisterKey", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
        End Get
    End Property

    Public Property RegisterKey_IsChecked() As Boolean
        Get
            ' This reads through the RegisterKey property, so with no model it gives False, and in
            ' design mode it gives True.
            Return Me.RegisterKey.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.RegisterKey.HasValue
            If value = False Then
                ' The clear runs through the RegisterKey setter. Without a model that setter exits
                ' first, so only the two raises and the IsChecked record below take effect.
                Me.RegisterKey = Nothing
            End If
            Me.RaisePropertyChanged("RegisterKey_IsChecked")
            Me.RaisePropertyChanged("RegisterKey_Visible")
            MyBase.PropertyModified(Of Boolean)("RegisterKey_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.RegisterKey Is Nothing Then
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

    Public ReadOnly Property RegisterKey_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("RegisterKey")
            If toolTip = "" Then Return "Enter RegisterKey"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a plain Boolean, independent of ReminderMinutesBeforeStart. Turning it off leaves
    ''' the minutes as they were.
    ''' </summary>
    <VSEditor("tblDiary", "Reminder")>
    Public Property Reminder() As Boolean
        Get
            If IsDesignMode() Then
                Return False
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Reminder
        End Get

        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Reminder
            ' Example: writing False over True lets ChangePropertyValue report a change and raise
            ' Reminder. Reminder_Visible needs no raise, because it never depends on the value.
            If ChangePropertyValue(ItemModel.Reminder, value, "Reminder") Then
                Me.RaisePropertyChanged("Reminder")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Boolean)("Reminder", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property Reminder_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Reminder", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("Reminder", "Reminder")
        End Get
    End Property

    Public ReadOnly Property Reminder_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Reminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Both view branches return True, so under VisibleWithData this flag
                            ' is shown whether it is True or False.
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Reminder_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Reminder")
            If toolTip = "" Then Return "Enter Reminder"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The minutes are stored separately from Reminder. Setting them does not switch Reminder on,
    ''' and nothing here checks that they are positive.
    ''' </summary>
    <VSEditor("tblDiary", "ReminderMinutesBeforeStart")>
    Public Property ReminderMinutesBeforeStart() As Integer
        Get
            If IsDesignMode() Then
                Return 1
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ReminderMinutesBeforeStart
        End Get

        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.ReminderMinutesBeforeStart
            ' As with the other fields, the modified flags below are set even when the new minutes
            ' equal the old ones.
            If ChangePropertyValue(ItemModel.ReminderMinutesBeforeStart, value, "ReminderMinutesBeforeStart") Then
                Me.RaisePropertyChanged("ReminderMinutesBeforeStart")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: 15 changed to 10 records 15 as the old Integer, and
            ' ReminderMinutesBeforeStart_Visible is not raised.
            PropertyModified(Of Integer)("ReminderMinutesBeforeStart", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property ReminderMinutesBeforeStart_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("ReminderMinutesBeforeStart", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
        End Get
    End Property

    Public ReadOnly Property ReminderMinutesBeforeStart_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ReminderMinutesBeforeStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Zero minutes counts as no reminder lead time and is hidden in Form
                            ' view, even when Reminder is True.
                            If Me.ReminderMinutesBeforeStart = 0 Then
                                ' Example: with Reminder True and 0 minutes, this field is hidden
                                ' in Form view under VisibleWithData while Reminder itself stays
                                ' shown.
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

    Public ReadOnly Property ReminderMinutesBeforeStart_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("ReminderMinutesBeforeStart")
            If toolTip = "" Then Return "Enter ReminderMinutesBeforeStart"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable key like CentreID. Neither key is checked against the other when either
    ''' one is written.
    ''' </summary>
    <VSEditor("tblDiary", "SchoolID")>
    Public Property SchoolID() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.SchoolID Is Nothing Then Return Nothing
            ' A key that is present passes through as the model holds it, so SchoolID_IsChecked
            ' reads True.
            Return ItemModel.SchoolID

        End Get

        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.SchoolID
            If ChangePropertyValue(ItemModel.SchoolID, value, "SchoolID") Then
                Me.RaisePropertyChanged("SchoolID")
                Me.RaisePropertyChanged("SchoolID_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)("SchoolID", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property SchoolID_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("SchoolID", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
        End Get
    End Property

    Public Property SchoolID_IsChecked() As Boolean
        Get
            Return Me.SchoolID.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.SchoolID.HasValue
            If value = False Then
                Me.SchoolID = Nothing
            End If
            Me.RaisePropertyChanged("SchoolID_IsChecked")
            ' The visibility name is raised even for a True write that changed nothing, so bound
            ' Form views re-read SchoolID_Visible after every check-box write.
            Me.RaisePropertyChanged("SchoolID_Visible")
            MyBase.PropertyModified(Of Boolean)("SchoolID_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolID_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: in Form view under VisibleWithData, a SchoolID that reads
                            ' as Nothing hides the field, whether because no model is present or
                            ' because the model holds no key.
                            If Me.SchoolID Is Nothing Then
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

    Public ReadOnly Property SchoolID_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("SchoolID")
            If toolTip = "" Then Return "Enter SchoolID"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a Byte, with "tblServiceType" as the attribute's first name. Its tooltip lookup uses
    ''' a different key from its label and visibility lookups.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategoryInt")>
    Public Property ServiceTypeCategoryInt() As Byte
        Get
            If IsDesignMode() Then
                ' The designer preview shows 1 so the field has visible sample data.
                Return 1
            End If

            ' Returning Nothing from a Byte property gives 0, so without a model the category
            ' reads as 0.
            If ItemModel Is Nothing Then Return Nothing
            ' The value is returned as a Byte, so a bound control receives values from 0 to 255
            ' only.
            Return ItemModel.ServiceTypeCategoryInt
        End Get

        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property
            ' The setter accepts only Byte values, so callers passing wider integers must convert
            ' them to the range 0 to 255 first.
            Dim originalValue = ItemModel.ServiceTypeCategoryInt
            If ChangePropertyValue(ItemModel.ServiceTypeCategoryInt, value, "ServiceTypeCategoryInt") Then
                Me.RaisePropertyChanged("ServiceTypeCategoryInt")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The type argument is Byte, matching the property, so the old value is recorded in
            ' its Byte form.
            PropertyModified(Of Byte)("ServiceTypeCategoryInt", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategoryInt_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("ServiceTypeCategoryInt", RetValue) Then Return RetValue
            ' The fallback label keeps the "Int" suffix, so without a translation or user label
            ' the screen shows "Service Type Category Int".
            Return XperiosLanguage.GetLanguageString("ServiceTypeCategoryInt", "Service Type Category Int")
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryInt_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ServiceTypeCategoryInt")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Under VisibleWithData this field is shown in every view mode,
                            ' including when the value is 0.
                            Return True

                        ' Both branches return True, so a category of 0 still shows under
                        ' VisibleWithData.
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryInt_ToolTip() As String
        Get
            ' The user tooltip is looked up under the key "ServiceTypeCategory", not
            ' "ServiceTypeCategoryInt". A tooltip defined for that shorter key is the one that
            ' applies here.
            Dim toolTip As String = MyBase.UserDefinedToolTip("ServiceTypeCategory")
            ' The fallback text also uses the shorter key and reads "Enter ServiceTypeCategory",
            ' so it differs from the property name in the same way the lookup key does.
            If toolTip = "" Then Return "Enter ServiceTypeCategory"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=100 is attribute metadata only, and the setter below passes longer text through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public Property ServiceTypeDsc() As String
        Get
            If IsDesignMode() Then
                Return "(ServiceTypeDsc Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ServiceTypeDsc
        End Get

        Set(value As String)
            ' Example: assigning Nothing to "Tutoring" keeps "Tutoring". Assigning "" clears it
            ' and hides the field in Form view under VisibleWithData.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.ServiceTypeDsc
            If ChangePropertyValue(ItemModel.ServiceTypeDsc, value, "ServiceTypeDsc") Then
                Me.RaisePropertyChanged("ServiceTypeDsc")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("ServiceTypeDsc", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property ServiceTypeDsc_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("ServiceTypeDsc", RetValue) Then Return RetValue
            ' The fallback label "Service Type" is shorter than the property name and has no
            ' suffix from it.
            Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.ServiceTypeDsc = "" Then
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

    Public ReadOnly Property ServiceTypeDsc_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("ServiceTypeDsc")
            If toolTip = "" Then Return "Enter ServiceTypeDsc"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is an Integer with no checked flag. Zero is the value read for a missing model, and it
    ''' is the one value the Form view hides.
    ''' </summary>
    <VSEditor("tblDiary", "SessionNo")>
    Public Property SessionNo() As Integer
        Get
            If IsDesignMode() Then
                Return 1
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SessionNo
        End Get

        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.SessionNo
            If ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo") Then
                Me.RaisePropertyChanged("SessionNo")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Integer)("SessionNo", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property SessionNo_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("SessionNo", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("SessionNo", "Session No")
        End Get
    End Property

    Public ReadOnly Property SessionNo_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: session 0 hides this field in Form view under
                            ' VisibleWithData, and session 1 shows it.
                            If Me.SessionNo = 0 Then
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

    Public ReadOnly Property SessionNo_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("SessionNo")
            If toolTip = "" Then Return "Enter SessionNo"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=250 is carried by the attribute only, and the setter does not shorten text.
    ''' </summary>
    <VSEditor("tblDiary", "Subject", MaxLength:=250)>
    Public Property Subject() As String
        Get
            If IsDesignMode() Then
                Return "(Subject Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Subject
        End Get

        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Subject
            ' Only Subject is raised. Subject_Visible is worked out again on its next read, for
            ' example after the subject is changed to "".
            If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                Me.RaisePropertyChanged("Subject")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("Subject", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property Subject_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Subject", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("Subject", "Subject")
        End Get
    End Property

    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.Subject = "" Then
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

    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Subject")
            If toolTip = "" Then Return "Enter Subject"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' SubLocation is separate from Location, with a MaxLength of 100 on the attribute only.
    ''' Neither setter reads the other field.
    ''' </summary>
    <VSEditor("tblDiary", "SubLocation", MaxLength:=100)>
    Public Property SubLocation() As String
        Get
            If IsDesignMode() Then
                Return "(SubLocation Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SubLocation
        End Get

        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.SubLocation
            If ChangePropertyValue(ItemModel.SubLocation, value, "SubLocation") Then
                Me.RaisePropertyChanged("SubLocation")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("SubLocation", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property SubLocation_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("SubLocation", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
        End Get
    End Property

    Public ReadOnly Property SubLocation_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("SubLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: a SubLocation of "Room 2" shows in Form view under
                            ' VisibleWithData, and "" or Nothing hides it.
                            If Me.SubLocation = "" Then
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

    Public ReadOnly Property SubLocation_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("SubLocation")
            If toolTip = "" Then Return "Enter SubLocation"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable key with the same wiring as the other Guid? fields. Clearing it through
    ''' TaskResult_IsChecked records under both "TaskResult" and "TaskResult_IsChecked".
    ''' </summary>
    <VSEditor("tblDiary", "TaskResult")>
    Public Property TaskResult() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.TaskResult Is Nothing Then Return Nothing
            Return ItemModel.TaskResult

        End Get

        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.TaskResult
            ' The two raises below happen only when ChangePropertyValue reports a change. The
            ' flags and the record that follow do not depend on that result.
            If ChangePropertyValue(ItemModel.TaskResult, value, "TaskResult") Then
                Me.RaisePropertyChanged("TaskResult")
                Me.RaisePropertyChanged("TaskResult_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)("TaskResult", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property TaskResult_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("TaskResult", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
        End Get
    End Property

    Public Property TaskResult_IsChecked() As Boolean
        Get
            Return Me.TaskResult.HasValue
        End Get
        Set(value As Boolean)
            ' The old state comes from the property, so in design mode it is True because of the
            ' sample value.
            Dim originalValue As Boolean = Me.TaskResult.HasValue
            If value = False Then
                Me.TaskResult = Nothing
            End If
            Me.RaisePropertyChanged("TaskResult_IsChecked")
            Me.RaisePropertyChanged("TaskResult_Visible")
            MyBase.PropertyModified(Of Boolean)("TaskResult_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property TaskResult_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TaskResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.TaskResult Is Nothing Then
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

    Public ReadOnly Property TaskResult_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("TaskResult")
            If toolTip = "" Then Return "Enter TaskResult"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable key that is written independently of Owner. Nothing here ties a teacher
    ''' key to the owner key.
    ''' </summary>
    <VSEditor("tblDiary", "TeacherID")>
    Public Property TeacherID() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.TeacherID Is Nothing Then Return Nothing
            Return ItemModel.TeacherID

        End Get

        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.TeacherID
            If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                Me.RaisePropertyChanged("TeacherID")
                Me.RaisePropertyChanged("TeacherID_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)("TeacherID", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("TeacherID", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
        End Get
    End Property

    Public Property TeacherID_IsChecked() As Boolean
        Get
            Return Me.TeacherID.HasValue
        End Get
        Set(value As Boolean)
            ' Example: unchecking when no teacher is set records False as the old state, and the
            ' TeacherID setter leaves no record, because the change is ignored only when no model
            ' exists. With a model, it still records Nothing under "TeacherID".
            Dim originalValue As Boolean = Me.TeacherID.HasValue
            If value = False Then
                Me.TeacherID = Nothing
            End If
            Me.RaisePropertyChanged("TeacherID_IsChecked")
            Me.RaisePropertyChanged("TeacherID_Visible")
            MyBase.PropertyModified(Of Boolean)("TeacherID_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.TeacherID Is Nothing Then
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

    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("TeacherID")
            If toolTip = "" Then Return "Enter TeacherID"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is attribute metadata only. Example: a 25-character group reaches the model
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblDiary", "TeachingGroup", MaxLength:=20)>
    Public Property TeachingGroup() As String
        Get
            If IsDesignMode() Then
                Return "(TeachingGroup Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeachingGroup
        End Get

        Set(value As String)
            ' Assigning Nothing leaves the teaching group unchanged and marks nothing as modified.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.TeachingGroup
            If ChangePropertyValue(ItemModel.TeachingGroup, value, "TeachingGroup") Then
                Me.RaisePropertyChanged("TeachingGroup")
            End If

            ItemModel.MarkAsModified()
            ' Attached is read at the time of the write, so the collection's flag follows the
            ' value Attached holds then, not the value it had at construction.
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("TeachingGroup", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property TeachingGroup_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("TeachingGroup", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeachingGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' A Nothing group compares equal to "", so an unset group is hidden in
                            ' Form view.
                            If Me.TeachingGroup = "" Then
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

    Public ReadOnly Property TeachingGroup_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("TeachingGroup")
            If toolTip = "" Then Return "Enter TeachingGroup"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is an Integer independent of BreakAllowance. Each has its own zero-hides rule and its
    ''' own record key.
    ''' </summary>
    <VSEditor("tblDiary", "TravelAllowance")>
    Public Property TravelAllowance() As Integer
        Get
            If IsDesignMode() Then
                Return 1
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TravelAllowance
        End Get

        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.TravelAllowance
            If ChangePropertyValue(ItemModel.TravelAllowance, value, "TravelAllowance") Then
                Me.RaisePropertyChanged("TravelAllowance")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Integer)("TravelAllowance", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property TravelAllowance_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("TravelAllowance", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
        End Get
    End Property

    Public ReadOnly Property TravelAllowance_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TravelAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: a TravelAllowance of 0 hides the field in Form view, and
                            ' any other value, negative ones included, shows it.
                            If Me.TravelAllowance = 0 Then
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

    Public ReadOnly Property TravelAllowance_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("TravelAllowance")
            If toolTip = "" Then Return "Enter TravelAllowance"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable key with the same wiring as the other Guid? fields. In design mode it
    ''' reads as the sample, so its checked flag shows as ticked there.
    ''' </summary>
    <VSEditor("tblDiary", "TuitionApplicant")>
    Public Property TuitionApplicant() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.TuitionApplicant Is Nothing Then Return Nothing
            Return ItemModel.TuitionApplicant

        End Get

        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.TuitionApplicant
            If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                Me.RaisePropertyChanged("TuitionApplicant")
                Me.RaisePropertyChanged("TuitionApplicant_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)("TuitionApplicant", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
        End Get
    End Property

    Public Property TuitionApplicant_IsChecked() As Boolean
        Get
            Return Me.TuitionApplicant.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.TuitionApplicant.HasValue
            If value = False Then
                ' The clear runs through the TuitionApplicant setter, which records the old key
                ' and raises TuitionApplicant_Visible when ChangePropertyValue reports a change.
                Me.TuitionApplicant = Nothing
            End If
            Me.RaisePropertyChanged("TuitionApplicant_IsChecked")
            Me.RaisePropertyChanged("TuitionApplicant_Visible")
            MyBase.PropertyModified(Of Boolean)("TuitionApplicant_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.TuitionApplicant Is Nothing Then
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

    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("TuitionApplicant")
            If toolTip = "" Then Return "Enter TuitionApplicant"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable key, separate from the Location and SubLocation strings. Writing one
    ''' never changes the others.
    ''' </summary>
    <VSEditor("tblDiary", "VenueRoom")>
    Public Property VenueRoom() As Guid?
        Get
            If IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.VenueRoom Is Nothing Then Return Nothing
            Return ItemModel.VenueRoom

        End Get

        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.VenueRoom
            If ChangePropertyValue(ItemModel.VenueRoom, value, "VenueRoom") Then
                Me.RaisePropertyChanged("VenueRoom")
                Me.RaisePropertyChanged("VenueRoom_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)("VenueRoom", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property VenueRoom_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("VenueRoom", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
        End Get
    End Property

    Public Property VenueRoom_IsChecked() As Boolean
        Get
            Return Me.VenueRoom.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.VenueRoom.HasValue
            If value = False Then
                ' Assigning Nothing through the property keeps the change tracking and the raises
                ' that a direct model write would skip.
                Me.VenueRoom = Nothing
            End If
            Me.RaisePropertyChanged("VenueRoom_IsChecked")
            Me.RaisePropertyChanged("VenueRoom_Visible")
            MyBase.PropertyModified(Of Boolean)("VenueRoom_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property VenueRoom_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            If Me.VenueRoom Is Nothing Then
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

    Public ReadOnly Property VenueRoom_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("VenueRoom")
            If toolTip = "" Then Return "Enter VenueRoom"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute, the change key, and the label, visibility and tooltip keys all use the plain
    ''' name "Virtual".
    ''' </summary>
    <VSEditor("tblDiary", "Virtual")>
    Public Property [Virtual]() As Boolean
        Get
            If IsDesignMode() Then
                Return False
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Virtual
        End Get

        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.Virtual
            ' The bracketed name is used only for the property declaration. The model field and
            ' the change key are the plain "Virtual".
            If ChangePropertyValue(ItemModel.Virtual, value, "Virtual") Then
                Me.RaisePropertyChanged("Virtual")
            End If

            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Boolean)("Virtual", originalValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Example: with no user label or translation, the label reads "Virtual", which is the same
    ''' text as the key.
    ''' </summary>
    Public ReadOnly Property Virtual_Label() As String
        Get
            Dim RetValue As String = ""
            If Me.UserGetLabelDsc("Virtual", RetValue) Then Return RetValue
            Return XperiosLanguage.GetLanguageString("Virtual", "Virtual")
        End Get
    End Property

    Public ReadOnly Property Virtual_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Virtual")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithData
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Virtual_ToolTip() As String
        Get
            Dim toolTip As String = MyBase.UserDefinedToolTip("Virtual")
            If toolTip = "" Then Return "Enter Virtual"
            Return toolTip
        End Get
    End Property


    ''' <summary>
    ''' This returns Nothing when the item has no parent collection, for example in design mode.
    ''' Callers must check for Nothing before use.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' ParentCollection casts the base collection with CType. A base collection of another
            ' type throws inside that cast before this Nothing test is reached.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' This forwards one level, so the result is whatever the collection holds at the
                ' time of the read, which may itself be Nothing.
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' This forwards to the collection's container. It returns Nothing when the item was built
    ''' without a parent collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' In design mode ParentCollection is never set, so this property always takes the
            ' Nothing branch there.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region 'Properties

#Region "Constructor"

    ''' <summary>
    ''' Wires the item to its collection outside design mode, then names the item type, initialises
    ''' the view model and builds the menu toolbar. When Attach is False the item still knows its
    ''' parent collection, but it is not added to VmList and its edits never set the collection's
    ''' Modified flag.
    ''' </summary>
    Sub New(ParentCollection As Diary_SelectOutstandingDiaryByOwnerViewModelCollection, Attach As Boolean)

        ' The design check wraps both the collection link and the list add. A design-mode instance
        ' therefore never appears in any VmList, and its edits stop at its own Modified flag.
        If Not IsDesignMode() Then
            ' This must run before the VmList line: ParentCollection reads ParentListCollection,
            ' so adding to the list first would read Nothing. In design mode this step is skipped,
            ' so ParentCollection stays Nothing and Attached keeps its default.
            MyBase.ParentListCollection = ParentCollection
            ' Attached is set before the list add, and every field setter reads it. Changing it
            ' later changes whether edits reach the collection's Modified flag.
            Me.Attached = Attach

            ' Only attached items join the collection's list. With Attach True the item is added
            ' once for each construction, so building the same item twice adds it twice.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set outside the design check, so designer instances carry the same type
        ' text as real ones.
        MyBase.ItemTypeDsc = "Diary_SelectOutstandingDiaryByOwners"
        ' These two calls also run in design mode, while ParentCollection is still Nothing. They
        ' always run before any model is assigned, because the constructor takes no model.
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

#End Region 'Constructor

    ''' <summary>
    ''' Builds a designer sample with an empty model. The model is set after construction, so the
    ''' constructor runs while no model is present.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectOutstandingDiaryByOwnerViewModel_DesignMode() As Diary_SelectOutstandingDiaryByOwnerViewModel
        Get
            ' Outside design mode, Attach True adds the sample to the new collection's VmList. In
            ' design mode the constructor skips that step.
            Dim NewItemViewModel As New Diary_SelectOutstandingDiaryByOwnerViewModel(New Diary_SelectOutstandingDiaryByOwnerViewModelCollection, True)
            ' The model is built with no arguments. In design mode every field getter returns its
            ' sample before looking at the model, so these contents are not what the designer
            ' shows.
            Dim NewItemModel As New Diary_SelectOutstandingDiaryByOwnerModel()
            ' The model is assigned through the base slot directly, so no change tracking or
            ' notification runs for this sample.
            NewItemViewModel.ItemModelBase = NewItemModel
            ' Each read of this property builds a new collection and a new item. Outside design
            ' mode the item returned is already in that collection's VmList.
            Return NewItemViewModel
        End Get
    End Property

End Class
