' Presents one working-time record to bound views. Each field appears as a value property plus
' companion _Label, _ToolTip and _Visible properties, and the date fields also have _Formatted.
' Reads come from ItemModel when one is set, otherwise from LKWorkingTimeViewModel by field name;
' in design mode a fixed value is returned without touching either. Writes go only to ItemModel:
' ChangePropertyValue updates the field, change notifications go out for the field and any
' companion derived from it, and then the model, the owning collection (when Attached) and this
' item are flagged as modified before PropertyModified gets the old value. Nullable date fields
' also have an _IsChecked toggle that sends its writes through the same setter. Label, tooltip and
' formatted text is first requested from the User* hooks, and only falls back to XperiosLanguage
' or a fixed date pattern when a hook does not supply it.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.ComponentModel
Imports System.Threading
Imports VelneNor.SDK

Partial Public Class WorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_ContactID_ContactLK As LKContactViewModel

    ''' <summary>
    ''' Typed view of ParentListCollection. CType throws InvalidCastException if the parent is
    ''' another collection type. The setters below only reach this property when Attached is True.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As WorkingTimeViewModelCollection
        Get
            Return CType(ParentListCollection, WorkingTimeViewModelCollection)
        End Get
    End Property

#Region " FIELD VIEWS "

    ''' <summary>
    ''' Shadows the base member with a WorkingTimeModel-typed wrapper over ItemModelBase, so every
    ''' field property here reads and writes the same model object. While it is Nothing, getters
    ''' fall back to LKWorkingTimeViewModel and setters do nothing.
    ''' </summary>
    Public Overloads Property ItemModel() As WorkingTimeModel
        Get
            Return ItemModelBase
        End Get
        Set(value As WorkingTimeModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Display text for AsFrom. A user hook may supply the text; otherwise the date is rendered
    ''' with the pattern dd-MMM-yy in the current UI culture. Unlike the nullable date fields, this
    ''' always produces text, even for the default Date returned when there is no source.
    ''' </summary>
    Public ReadOnly Property AsFrom_Formatted As String
        Get
            Dim l_Value As String = ""
            ' When UserGetFormattedValue returns True, whatever it leaves in l_Value is returned
            ' as-is and the built-in pattern is skipped.
            If UserGetFormattedValue("AsFrom", l_Value) = False Then
                l_Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AsFrom)
            End If
            Return l_Value
        End Get
    End Property

    <VSEditor("tblWorkingTime", "AsFrom")>
    Public Property AsFrom() As Date
        Get
            ' Design mode short-circuits before ItemModel is touched, so a designer gets a fixed
            ' date without any model or lookup object existing.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            ' Source order is ItemModel first, then the same-named field of LKWorkingTimeViewModel
            ' via GetValue(Of Date). With neither, Return Nothing yields Date's default value.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AsFrom
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date)("AsFrom")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date)
            ' Without an ItemModel the assignment is dropped silently, so instances backed only by
            ' LKWorkingTimeViewModel are read-only through this property.
            If ItemModel Is Nothing Then
                Return
            End If
            ' Captured before ChangePropertyValue runs so that PropertyModified below receives the
            ' value from before the assignment.
            Dim l_Original As Date = ItemModel.AsFrom
            Dim l_Changed As Boolean = ChangePropertyValue(Of Date)(ItemModel.AsFrom, value, "AsFrom")
            ' Notifications go out only when ChangePropertyValue reports a change.
            ' AsFrom_Formatted is included because its text is derived from AsFrom and bindings
            ' would otherwise keep the old string.
            If l_Changed = True Then
                RaisePropertyChanged("AsFrom")
                RaisePropertyChanged("AsFrom_Formatted")
            End If
            ' The dirty flags and PropertyModified run whether or not the value changed.
            ' Reassigning the same value still marks the model, this item and, when Attached, the
            ' parent collection as modified.
            ItemModel.MarkAsModified()
            ' ParentCollection is only dereferenced for attached items, so a detached item with no
            ' parent list still accepts edits.
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("AsFrom", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc can override the caption; otherwise XperiosLanguage resolves the key AsFrom,
    ''' with As From as the fallback text.
    ''' </summary>
    Public ReadOnly Property AsFrom_Label As String
        Get
            Dim l_String As String = ""
            If UserGetLabelDsc("AsFrom", l_String) = False Then
                l_String = XperiosLanguage.GetLanguageString("AsFrom", "As From")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' The user hook's Hide or Show decides outright. Notspecified means visible, except in Edit
    ''' mode where an empty value hides the field. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property AsFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AsFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' AsFrom = Nothing compares against Date's default value. A date that was
                        ' never set, or an item with no source at all, therefore counts as empty
                        ' and is hidden while editing.
                        If AsFrom = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip is tried first. Any empty result falls through to the language key
    ''' AsFrom_ToolTip with Enter As From as the fallback.
    ''' </summary>
    Public ReadOnly Property AsFrom_ToolTip As String
        Get
            Dim l_String As String = UserDefinedToolTip("AsFrom")
            If l_String = "" Then
                l_String = XperiosLanguage.GetLanguageString("AsFrom_ToolTip", "Enter As From")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Guid field with the same read order and dirty tracking as AsFrom. With no model and no
    ''' LKWorkingTimeViewModel, Return Nothing gives Guid's default value.
    ''' </summary>
    <VSEditor("tblWorkingTime", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Guid)("ContactID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Same silent no-op as the other setters when there is no ItemModel to write into.
            If ItemModel Is Nothing Then
                Return
            End If
            Dim l_Original As Guid = ItemModel.ContactID
            Dim l_Changed As Boolean = ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID")
            ' Besides its own name, this also raises ContactID_ContactIDLK, so bindings to that
            ' name re-read after the ID changes.
            If l_Changed = True Then
                RaisePropertyChanged("ContactID")
                RaisePropertyChanged("ContactID_ContactIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("ContactID", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, or the language key ContactID with Contact ID as the fallback.
    ''' </summary>
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim l_String As String = ""
            If UserGetLabelDsc("ContactID", l_String) = False Then
                l_String = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Only the user hook can hide this field. Notspecified returns True in every view mode, so an
    ''' empty ID does not hide it while editing, unlike AsFrom.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim l_ViewMode As ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip resolution follows AsFrom_ToolTip, keyed on ContactID_ToolTip.
    ''' </summary>
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim l_String As String = UserDefinedToolTip("ContactID")
            If l_String = "" Then
                l_String = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Boolean field with the same source order as AsFrom. Design mode returns False, and the final
    ''' Return Nothing also converts to False.
    ''' </summary>
    <VSEditor("tblWorkingTime", "FridayAM")>
    Public Property FridayAM() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.FridayAM
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("FridayAM")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' No-op without ItemModel, matching the other setters.
            If ItemModel Is Nothing Then
                Return
            End If
            Dim l_Original As Boolean = ItemModel.FridayAM
            Dim l_Changed As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.FridayAM, value, "FridayAM")
            ' Boolean fields have no formatted or checkbox companions, so only the field's own
            ' name is raised.
            If l_Changed = True Then
                RaisePropertyChanged("FridayAM")
            End If
            ' Dirty tracking runs even when ChangePropertyValue reports no change.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("FridayAM", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, or the language key FridayAM.
    ''' </summary>
    Public ReadOnly Property FridayAM_Label As String
        Get
            Dim l_String As String = ""
            If UserGetLabelDsc("FridayAM", l_String) = False Then
                l_String = XperiosLanguage.GetLanguageString("FridayAM", "Friday AM")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Unless the user hook hides it, this is shown in every mode. False is a real value here, not
    ''' an empty one, so it never hides the field.
    ''' </summary>
    Public ReadOnly Property FridayAM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FridayAM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim l_ViewMode As ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the FridayAM_ToolTip language key when the user tooltip is empty.
    ''' </summary>
    Public ReadOnly Property FridayAM_ToolTip As String
        Get
            Dim l_String As String = UserDefinedToolTip("FridayAM")
            If l_String = "" Then
                l_String = XperiosLanguage.GetLanguageString("FridayAM_ToolTip", "Enter Friday AM")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Nullable counterpart of AsFrom_Formatted. With no value and no user override it returns an
    ''' empty string instead of formatting a default date. The pattern shows day, month and year
    ''' only.
    ''' </summary>
    Public ReadOnly Property FridayAMFinish_Formatted As String
        Get
            Dim l_Value As String = ""
            If UserGetFormattedValue("FridayAMFinish", l_Value) = False Then
                ' HasValue is checked so that String.Format never receives an empty Date?.
                If FridayAMFinish.HasValue = True Then
                    l_Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FridayAMFinish)
                End If
            End If
            Return l_Value
        End Get
    End Property

    <VSEditor("tblWorkingTime", "FridayAMFinish")>
    Public Property FridayAMFinish() As Date?
        Get
            ' Design mode returns a fixed date here too, so bindings to the nullable date see
            ' HasValue True.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                ' A model field without a value maps to Nothing, which is a Date? with HasValue
                ' False. The lookup branch asks GetValue for Date? directly, so it can also return
                ' an empty value.
                If ItemModel.FridayAMFinish.HasValue = True Then
                    Return ItemModel.FridayAMFinish
                Else
                    Return Nothing
                End If
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("FridayAMFinish")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Writes are ignored without ItemModel, including those made by
            ' FridayAMFinish_IsChecked.
            If ItemModel Is Nothing Then
                Return
            End If
            Dim l_Original As Date? = ItemModel.FridayAMFinish
            ' Passing Nothing clears the field. The change check and dirty tracking then work as
            ' in AsFrom.
            Dim l_Changed As Boolean = ChangePropertyValue(Of Date?)(ItemModel.FridayAMFinish, value, "FridayAMFinish")
            ' FridayAMFinish_Visible is re-raised with the value because in Edit mode visibility
            ' follows HasValue. Clearing the date hides the field there, and setting it shows it
            ' again.
            If l_Changed = True Then
                RaisePropertyChanged("FridayAMFinish")
                RaisePropertyChanged("FridayAMFinish_Formatted")
                RaisePropertyChanged("FridayAMFinish_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("FridayAMFinish", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, or the language key FridayAMFinish.
    ''' </summary>
    Public ReadOnly Property FridayAMFinish_Label As String
        Get
            Dim l_String As String = ""
            If UserGetLabelDsc("FridayAMFinish", l_String) = False Then
                l_String = XperiosLanguage.GetLanguageString("FridayAMFinish", "Friday AMFinish")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Checkbox adapter for the nullable date, where checked means a value is present. Setting True
    ''' writes today's date at midnight through the FridayAMFinish setter and replaces any existing
    ''' value. Setting False clears it. Both paths inherit that setter's dirty tracking and
    ''' notifications.
    ''' </summary>
    Public Property FridayAMFinish_IsChecked As Boolean
        Get
            Return FridayAMFinish.HasValue
        End Get
        Set(value As Boolean)
            ' Read before assignment so PropertyModified records the previous presence flag rather
            ' than the new one.
            Dim l_Original As Boolean = FridayAMFinish.HasValue
            ' Example: the field is empty and the box is ticked. l_Original is False,
            ' FridayAMFinish becomes today, and the inner setter raises FridayAMFinish, _Formatted
            ' and _Visible. This setter then raises _IsChecked and _Visible and calls
            ' PropertyModified with False.
            If value = True Then
                FridayAMFinish = Date.Now.Date
            Else
                FridayAMFinish = Nothing
            End If
            ' The inner setter never raises FridayAMFinish_IsChecked, so it is raised here every
            ' time, even when the presence state did not change.
            RaisePropertyChanged("FridayAMFinish_IsChecked")
            RaisePropertyChanged("FridayAMFinish_Visible")
            PropertyModified("FridayAMFinish_IsChecked", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule as AsFrom_Visible, but empty means HasValue is False. In Edit mode an unticked
    ''' FridayAMFinish is hidden; in every other mode it is shown.
    ''' </summary>
    Public ReadOnly Property FridayAMFinish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FridayAMFinish")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If FridayAMFinish.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, or the FridayAMFinish_ToolTip language key when that
    ''' returns an empty string.
    ''' </summary>
    Public ReadOnly Property FridayAMFinish_ToolTip As String
        Get
            Dim l_String As String = UserDefinedToolTip("FridayAMFinish")
            If l_String = "" Then
                l_String = XperiosLanguage.GetLanguageString("FridayAMFinish_ToolTip", "Enter Friday AMFinish")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when FridayAMStart has no value and no user hook handles the field.
    ''' </summary>
    Public ReadOnly Property FridayAMStart_Formatted As String
        Get
            Dim l_Value As String = ""
            If UserGetFormattedValue("FridayAMStart", l_Value) = False Then
                If FridayAMStart.HasValue = True Then
                    l_Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FridayAMStart)
                End If
            End If
            Return l_Value
        End Get
    End Property

    ''' <summary>
    ''' Mirrors FridayAMFinish member for member; only the model member and the notified names
    ''' differ.
    ''' </summary>
    <VSEditor("tblWorkingTime", "FridayAMStart")>
    Public Property FridayAMStart() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            ' ItemModel wins over LKWorkingTimeViewModel; an unset model value comes back as an
            ' empty Date?.
            If ItemModel IsNot Nothing Then
                If ItemModel.FridayAMStart.HasValue = True Then
                    Return ItemModel.FridayAMStart
                Else
                    Return Nothing
                End If
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("FridayAMStart")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then
                Return
            End If
            Dim l_Original As Date? = ItemModel.FridayAMStart
            ' After a reported change, the value, its formatted text and its Edit-mode visibility
            ' are notified together, because all three depend on HasValue or the date itself.
            Dim l_Changed As Boolean = ChangePropertyValue(Of Date?)(ItemModel.FridayAMStart, value, "FridayAMStart")
            If l_Changed = True Then
                RaisePropertyChanged("FridayAMStart")
                RaisePropertyChanged("FridayAMStart_Formatted")
                RaisePropertyChanged("FridayAMStart_Visible")
            End If
            ' Marks the model, the parent collection when Attached, and this item as modified even
            ' if the value was unchanged.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("FridayAMStart", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, or the language key FridayAMStart.
    ''' </summary>
    Public ReadOnly Property FridayAMStart_Label As String
        Get
            Dim l_String As String = ""
            If UserGetLabelDsc("FridayAMStart", l_String) = False Then
                l_String = XperiosLanguage.GetLanguageString("FridayAMStart", "Friday AMStart")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Ticking writes today's date at midnight through FridayAMStart; unticking clears it. The old
    ''' HasValue goes to PropertyModified.
    ''' </summary>
    Public Property FridayAMStart_IsChecked As Boolean
        Get
            Return FridayAMStart.HasValue
        End Get
        Set(value As Boolean)
            Dim l_Original As Boolean = FridayAMStart.HasValue
            If value = True Then
                FridayAMStart = Date.Now.Date
            Else
                FridayAMStart = Nothing
            End If
            ' Raised unconditionally, because the FridayAMStart setter does not notify the
            ' checkbox name.
            RaisePropertyChanged("FridayAMStart_IsChecked")
            RaisePropertyChanged("FridayAMStart_Visible")
            PropertyModified("FridayAMStart_IsChecked", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in Edit mode while FridayAMStart has no value, unless the user hook forces Show.
    ''' </summary>
    Public ReadOnly Property FridayAMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FridayAMStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If FridayAMStart.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the FridayAMStart_ToolTip language key when the user tooltip is empty.
    ''' </summary>
    Public ReadOnly Property FridayAMStart_ToolTip As String
        Get
            Dim l_String As String = UserDefinedToolTip("FridayAMStart")
            If l_String = "" Then
                l_String = XperiosLanguage.GetLanguageString("FridayAMStart_ToolTip", "Enter Friday AMStart")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Boolean field with the same shape as FridayAM: design mode and the no-source branch both
    ''' produce False.
    ''' </summary>
    <VSEditor("tblWorkingTime", "FridayPM")>
    Public Property FridayPM() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.FridayPM
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("FridayPM")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Ignored when there is no ItemModel.
            If ItemModel Is Nothing Then
                Return
            End If
            Dim l_Original As Boolean = ItemModel.FridayPM
            Dim l_Changed As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.FridayPM, value, "FridayPM")
            ' Only FridayPM itself is notified, since no companion property derives from it.
            If l_Changed = True Then
                RaisePropertyChanged("FridayPM")
            End If
            ' Dirty tracking runs even when ChangePropertyValue reports no change.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("FridayPM", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, or the language key FridayPM.
    ''' </summary>
    Public ReadOnly Property FridayPM_Label As String
        Get
            Dim l_String As String = ""
            If UserGetLabelDsc("FridayPM", l_String) = False Then
                l_String = XperiosLanguage.GetLanguageString("FridayPM", "Friday PM")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode unless the user hook hides it; the current ViewMode does not affect the
    ''' result.
    ''' </summary>
    Public ReadOnly Property FridayPM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FridayPM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim l_ViewMode As ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, or the FridayPM_ToolTip language key.
    ''' </summary>
    Public ReadOnly Property FridayPM_ToolTip As String
        Get
            Dim l_String As String = UserDefinedToolTip("FridayPM")
            If l_String = "" Then
                l_String = XperiosLanguage.GetLanguageString("FridayPM_ToolTip", "Enter Friday PM")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Empty string when FridayPMFinish has no value; otherwise the user hook or the dd-MMM-yy
    ''' pattern in the current UI culture.
    ''' </summary>
    Public ReadOnly Property FridayPMFinish_Formatted As String
        Get
            Dim l_Value As String = ""
            If UserGetFormattedValue("FridayPMFinish", l_Value) = False Then
                If FridayPMFinish.HasValue = True Then
                    l_Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FridayPMFinish)
                End If
            End If
            Return l_Value
        End Get
    End Property

    ''' <summary>
    ''' Nullable date with the same read, write and notification rules as FridayAMFinish.
    ''' </summary>
    <VSEditor("tblWorkingTime", "FridayPMFinish")>
    Public Property FridayPMFinish() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            ' Read order is ItemModel, then LKWorkingTimeViewModel, then an empty Date?.
            If ItemModel IsNot Nothing Then
                If ItemModel.FridayPMFinish.HasValue = True Then
                    Return ItemModel.FridayPMFinish
                Else
                    Return Nothing
                End If
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("FridayPMFinish")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Ignored when ItemModel is Nothing, so ticking FridayPMFinish_IsChecked on such an
            ' instance changes nothing stored.
            If ItemModel Is Nothing Then
                Return
            End If
            Dim l_Original As Date? = ItemModel.FridayPMFinish
            Dim l_Changed As Boolean = ChangePropertyValue(Of Date?)(ItemModel.FridayPMFinish, value, "FridayPMFinish")
            ' Visibility is notified alongside the value because, in Edit mode,
            ' FridayPMFinish_Visible follows HasValue.
            If l_Changed = True Then
                RaisePropertyChanged("FridayPMFinish")
                RaisePropertyChanged("FridayPMFinish_Formatted")
                RaisePropertyChanged("FridayPMFinish_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("FridayPMFinish", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, or the language key FridayPMFinish.
    ''' </summary>
    Public ReadOnly Property FridayPMFinish_Label As String
        Get
            Dim l_String As String = ""
            If UserGetLabelDsc("FridayPMFinish", l_String) = False Then
                l_String = XperiosLanguage.GetLanguageString("FridayPMFinish", "Friday PMFinish")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Checked reflects HasValue. Ticking sets today's date at midnight, which overwrites an
    ''' existing time, and unticking clears the value, all through the FridayPMFinish setter.
    ''' </summary>
    Public Property FridayPMFinish_IsChecked As Boolean
        Get
            Return FridayPMFinish.HasValue
        End Get
        Set(value As Boolean)
            Dim l_Original As Boolean = FridayPMFinish.HasValue
            If value = True Then
                FridayPMFinish = Date.Now.Date
            Else
                FridayPMFinish = Nothing
            End If
            ' Raised every time, because the inner setter only notifies the value and its
            ' Formatted and Visible companions.
            RaisePropertyChanged("FridayPMFinish_IsChecked")
            RaisePropertyChanged("FridayPMFinish_Visible")
            PropertyModified("FridayPMFinish_IsChecked", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' In Edit mode the field is hidden while it has no value; the user hook's Hide or Show
    ''' overrides this.
    ''' </summary>
    Public ReadOnly Property FridayPMFinish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FridayPMFinish")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If FridayPMFinish.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, or the FridayPMFinish_ToolTip language key.
    ''' </summary>
    Public ReadOnly Property FridayPMFinish_ToolTip As String
        Get
            Dim l_String As String = UserDefinedToolTip("FridayPMFinish")
            If l_String = "" Then
                l_String = XperiosLanguage.GetLanguageString("FridayPMFinish_ToolTip", "Enter Friday PMFinish")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Empty string when FridayPMStart has no value and no user hook supplies text.
    ''' </summary>
    Public ReadOnly Property FridayPMStart_Formatted As String
        Get
            Dim l_Value As String = ""
            If UserGetFormattedValue("FridayPMStart", l_Value) = False Then
                If FridayPMStart.HasValue = True Then
                    l_Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FridayPMStart)
                End If
            End If
            Return l_Value
        End Get
    End Property

    ''' <summary>
    ''' Mirrors FridayPMFinish member for member; only the model member and the notified names
    ''' differ.
    ''' </summary>
    <VSEditor("tblWorkingTime", "FridayPMStart")>
    Public Property FridayPMStart() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            ' ItemModel takes priority over LKWorkingTimeViewModel, and an unset model value
            ' becomes an empty Date?.
            If ItemModel IsNot Nothing Then
                If ItemModel.FridayPMStart.HasValue = True Then
                    Return ItemModel.FridayPMStart
                Else
                    Return Nothing
                End If
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("FridayPMStart")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then
                Return
            End If
            Dim l_Original As Date? = ItemModel.FridayPMStart
            ' Passing Nothing clears the stored start; the original is kept in l_Original for
            ' PropertyModified.
            Dim l_Changed As Boolean = ChangePropertyValue(Of Date?)(ItemModel.FridayPMStart, value, "FridayPMStart")
            ' The value, its formatted text and its Edit-mode visibility are refreshed together on
            ' a reported change.
            If l_Changed = True Then
                RaisePropertyChanged("FridayPMStart")
                RaisePropertyChanged("FridayPMStart_Formatted")
                RaisePropertyChanged("FridayPMStart_Visible")
            End If
            ' Marks everything modified even when the value was unchanged.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("FridayPMStart", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, or the language key FridayPMStart.
    ''' </summary>
    Public ReadOnly Property FridayPMStart_Label As String
        Get
            Dim l_String As String = ""
            If UserGetLabelDsc("FridayPMStart", l_String) = False Then
                l_String = XperiosLanguage.GetLanguageString("FridayPMStart", "Friday PMStart")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Ticking assigns today's date at midnight through FridayPMStart; unticking assigns Nothing.
    ''' The old HasValue is passed to PropertyModified.
    ''' </summary>
    Public Property FridayPMStart_IsChecked As Boolean
        Get
            Return FridayPMStart.HasValue
        End Get
        Set(value As Boolean)
            Dim l_Original As Boolean = FridayPMStart.HasValue
            If value = True Then
                FridayPMStart = Date.Now.Date
            Else
                FridayPMStart = Nothing
            End If
            ' Raised unconditionally, because the FridayPMStart setter does not notify the
            ' checkbox name.
            RaisePropertyChanged("FridayPMStart_IsChecked")
            RaisePropertyChanged("FridayPMStart_Visible")
            PropertyModified("FridayPMStart_IsChecked", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in Edit mode while FridayPMStart has no value, unless the user hook forces Show.
    ''' </summary>
    Public ReadOnly Property FridayPMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FridayPMStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If FridayPMStart.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the FridayPMStart_ToolTip language key.
    ''' </summary>
    Public ReadOnly Property FridayPMStart_ToolTip As String
        Get
            Dim l_String As String = UserDefinedToolTip("FridayPMStart")
            If l_String = "" Then
                l_String = XperiosLanguage.GetLanguageString("FridayPMStart_ToolTip", "Enter Friday PMStart")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Boolean field following the FridayAM pattern; a missing source yields False.
    ''' </summary>
    <VSEditor("tblWorkingTime", "MondayAM")>
    Public Property MondayAM() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.MondayAM
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("MondayAM")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Ignored when there is no ItemModel.
            If ItemModel Is Nothing Then
                Return
            End If
            Dim l_Original As Boolean = ItemModel.MondayAM
            Dim l_Changed As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.MondayAM, value, "MondayAM")
            ' Only MondayAM is notified, since no companion derives from it.
            If l_Changed = True Then
                RaisePropertyChanged("MondayAM")
            End If
            ' Dirty flags are set even for an unchanged value.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("MondayAM", l_Original, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, or the language key MondayAM.
    ''' </summary>
    Public ReadOnly Property MondayAM_Label As String
        Get
            Dim l_String As String = ""
            If UserGetLabelDsc("MondayAM", l_String) = False Then
                l_String = XperiosLanguage.GetLanguageString("MondayAM", "Monday AM")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property MondayAM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MondayAM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim l_ViewMode As ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, or the MondayAM_ToolTip language key when that is empty.
    ''' </summary>
    Public ReadOnly Property MondayAM_ToolTip As String
        Get
            Dim l_String As String = UserDefinedToolTip("MondayAM")
            If l_String = "" Then
                l_String = XperiosLanguage.GetLanguageString("MondayAM_ToolTip", "Enter Monday AM")
            End If
            Return l_String
        End Get
    End Property

    ''' <summary>
    ''' Display text for MondayAMFinish: user hook first, then dd-MMM-yy in the current UI culture.
    ''' </summary>
    Public ReadOnly Property MondayAMFinish_Formatted As String
        Get
            Dim l_Value As String = ""
            If UserGetFormattedValue("MondayAMFinish", l_Value) = False Then
                ' Without a value, and when the user hook does not handle the field, the result
                ' stays an empty string.
                If MondayAMFinish.HasValue = True Then
                    l_Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MondayAMFinish)
                End If
            End If
            Return l_Value
        End Get
    End Property

End Class
