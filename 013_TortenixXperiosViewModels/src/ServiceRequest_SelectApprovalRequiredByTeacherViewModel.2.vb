' Exposes one service-request record to bound UI as properties, each reading and writing a
' same-named field on ItemModel, with label, visibility and tooltip members beside most fields and
' an _IsChecked switch beside the nullable ones. Every value getter checks design mode first, then
' the model, and otherwise falls back to the type's empty value. Every value setter reads the old
' model value and lets ChangePropertyValue decide whether notifications fire. It then flags the
' model, the parent collection when attached, and this row before PropertyModified records the
' prior value. Label, visibility and tooltip getters ask the user customisation calls first, then
' use language strings or add-mode rules that read the value properties defined here.
Imports System
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ServiceRequest_SelectApprovalRequiredByTeacherViewModel
#Region "ViewModel Properties"
#Region " AcademicYear "
    ''' <summary>
    ''' This is a required key on the model. Its getter and setter set the layout that every
    ''' editable property below follows.
    ''' </summary>
    <VSEditor("tblServiceRequest", "AcademicYear")> _
    Public Property AcademicYear() As System.Guid
        Get
            ' The design-mode check comes first so the designer gets a placeholder value without
            ' needing a model.
            If (Bootstrapper.IsDesignMode = True) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' VB gives Is and = equal precedence and evaluates them left to right, so this reads
            ' as (ItemModel Is Nothing) = False, meaning a model is attached. The same guard comes
            ' before every direct ItemModel access in this class, so none of these members
            ' dereferences a missing model.
            If (Me.ItemModel Is Nothing = False) Then
                ' The stored key is passed straight through with no conversion or validation.
                ' Outside design mode this getter and the model field therefore always agree,
                ' which the setter relies on when it reads oldValue from the model instead of from
                ' this getter.
                Return (Me.ItemModel.AcademicYear)
            End If
            ' In VB, Nothing for a value type is that type's default rather than a null. Callers
            ' therefore cannot tell a missing model from a stored default.
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' With no model the assignment is ignored. Nothing is marked modified and no edit is
            ' recorded.
            If (Me.ItemModel Is Nothing = False) Then
                ' The old value is read before ChangePropertyValue touches the model field, so
                ' PropertyModified receives the prior value.
                Dim oldValue As System.Guid = Me.ItemModel.AcademicYear
                ' Property-changed is raised only when ChangePropertyValue returns True.
                If (Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.AcademicYear, value, "AcademicYear") = True) Then
                    ' The notification is identified only by this literal. Renaming the property
                    ' means renaming the string here and in any other RaisePropertyChanged or
                    ' PropertyModified call that names it, because the compiler does not check the
                    ' literal against the property.
                    Me.RaisePropertyChanged("AcademicYear")
                End If
                ' Everything from here runs whether or not ChangePropertyValue reported a change.
                ' Assigning the current value still marks the model, the row and an attached
                ' collection as modified, and it still records an edit.
                Me.ItemModel.MarkAsModified()

                ' A detached row never flags the parent collection. An attached row relies on
                ' ParentCollection being set, which the constructor establishes when Attach is
                ' True.
                If (Me.Attached = True) Then
                    ' Any setter in this class can raise the collection's Modified flag from a
                    ' single row, and nothing in this class ever sets it back to False. Clearing
                    ' it is left to whatever owns the collection.
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified runs last, after the model, the collection and this row are all
                ' flagged. It receives the property name, the value captured before
                ' ChangePropertyValue ran, and True, which is the same third argument every
                ' PropertyModified call in this class passes.
                Me.PropertyModified("AcademicYear", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A user-defined label wins. Otherwise the language string keyed by the property name is used,
    ''' falling back to the English text given.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            ' Starting from an empty string gives strValue a defined value before UserGetLabelDsc
            ' receives it. It also means a True answer that supplies no text yields an empty label
            ' rather than Nothing.
            Dim strValue As String = ""
            ' strValue is returned only when UserGetLabelDsc reports True. On False the language
            ' lookup supplies the label instead.
            If (Me.UserGetLabelDsc("AcademicYear", strValue) = False) Then
                ' Worked example: with no user label and no language entry under the key
                ' AcademicYear, the result is the English text Academic Year. The language key is
                ' the bare property name, while tooltip fallbacks elsewhere use the name with
                ' _ToolTip appended, so labels and tooltips never share a language entry.
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            ' Whatever text UserGetLabelDsc supplied is returned as is when it reported True. A
            ' customised label therefore fully replaces the language string, even if that text is
            ' empty.
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility starts from the user's setting for this field. For this field the
    ''' conditional-code case shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' The field name passed here is the only input to the choice. DoNotDisplay hides the
            ' field whatever the view mode or value, so a user setting always overrides the
            ' add-mode rules that some other fields apply.
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                ' Any visibility value not handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Only a user-defined tooltip is returned here, with no language fallback, so a field without
    ''' one has an empty tooltip.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            ' The user tooltip is looked up under the field's own property name. This differs from
            ' the six TermDsc fields, which all read one shared key.
            Dim strTooltip As String = Me.UserDefinedToolTip("AcademicYear")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " Activity "
    ''' <summary>
    ''' Required key. With no model it reads as the type's default value.
    ''' </summary>
    <VSEditor("tblActivity", "Activity")> _
    Public Property Activity() As System.Guid
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' The attribute names tblActivity for this key and tblServiceRequest for
                ' AcademicYear. Both are still read from the one ItemModel, so this view model
                ' presents columns from several tables as a single flat record.
                Return (Me.ItemModel.Activity)
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Assigning Nothing to this Guid property passes the type's default value, not a null.
            ' There is no null check for value types, so that default is stored and flagged like
            ' any other value.
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Guid = Me.ItemModel.Activity
                ' Only Activity is notified. Activity_Visible does not read the value, so no other
                ' binding of this field depends on it.
                If (Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.Activity, value, "Activity") = True) Then
                    Me.RaisePropertyChanged("Activity")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Activity", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Falls back to the English text Activity, the same default that ActivityDsc_Label uses. The
    ''' key and its description therefore show identical captions unless a user label or a language
    ''' string tells them apart.
    ''' </summary>
    Public ReadOnly Property Activity_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("Activity", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' The conditional-code case shows this field in every view mode.
    ''' </summary>
    Public ReadOnly Property Activity_Visible() As Boolean
        Get
            ' Under Display_Conditional_Code this returns True in add mode as well.
            ' ActivityDsc_Visible, by contrast, hides an empty description in that mode.
            Select Case Me.UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Only the user-defined tooltip stored under Activity is consulted, and an empty answer is
    ''' returned as an empty tooltip.
    ''' </summary>
    Public ReadOnly Property Activity_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("Activity")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " ActivityDsc "
    ''' <summary>
    ''' MaxLength exists only on the attribute. The setter does not check length.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)> _
    Public Property ActivityDsc() As System.String
        Get
            ' The design-time placeholder is non-empty. If ActivityDsc_Visible reaches its
            ' add-mode test in the designer, the field therefore stays shown.
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ActivityDsc Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' The model's text is returned as is, including Nothing when the model holds no
                ' description. Callers comparing with = still treat that Nothing as equal to an
                ' empty string.
                Return (Me.ItemModel.ActivityDsc)
            End If
            ' The getter gives Nothing when there is no model, unlike the value-type properties,
            ' which give their default.
            Return Nothing
        End Get
        Set(value As System.String)
            ' Null assignments are dropped without any notice, so this text can never be set to
            ' Nothing through the view model. An empty string is accepted and stored.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' oldValue can be Nothing even though value cannot be at this point. The model may
                ' hold a null description that this setter never writes, so PropertyModified can
                ' receive Nothing as the prior value.
                Dim oldValue As System.String = Me.ItemModel.ActivityDsc
                ' ChangePropertyValue alone decides whether the old and new text count as
                ' different. Only its True answer raises the notification.
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ActivityDsc, value, "ActivityDsc") = True) Then
                    Me.RaisePropertyChanged("ActivityDsc")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ActivityDsc", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("ActivityDsc", strValue) = False) Then
                ' The English default is Activity rather than a separate description caption, so
                ' this label shares its fallback text with Activity_Label.
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' In add mode this is hidden while the description is empty or null. Other modes always show
    ''' it.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    ' Worked example: in add mode a description of Swimming fails the empty test
                    ' and the property returns True, while Nothing or "" returns False. A single
                    ' space is not equal to "", so it keeps the field visible.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' VB's string = treats Nothing as equal to "", so a null description hides
                        ' the field in add mode just as an empty one does.
                        If (Me.ActivityDsc = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ActivityDsc")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " ActivityGroup "
    ''' <summary>
    ''' Nullable key. Both a missing model and a missing value give an empty Nullable.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroup")> _
    Public Property ActivityGroup() As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a Nullable that holds a value. In the designer
            ' ActivityGroup_IsChecked therefore reads True, and ActivityGroup_Visible passes its
            ' add-mode HasValue test.
            If (Bootstrapper.IsDesignMode = True) Then
                Return New System.Nullable(Of System.Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' The model value is passed through only when it has one; otherwise the shared
                ' Return Nothing below yields an empty Nullable.
                If (Me.ItemModel.ActivityGroup.HasValue = True) Then
                    Return (Me.ItemModel.ActivityGroup)
                End If
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If (Me.ItemModel Is Nothing = False) Then
                ' oldValue holds the model's raw Nullable. A move from no group to a group is
                ' recorded with a prior value that has no value, not with a default key.
                Dim oldValue As System.Nullable(Of System.Guid) = Me.ItemModel.ActivityGroup
                ' Passing Nothing reaches ChangePropertyValue as a Nullable without a value. The
                ' setter places no restriction on clearing the group, so a nullable key can be
                ' emptied as readily as it is set.
                If (Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.ActivityGroup, value, "ActivityGroup") = True) Then
                    Me.RaisePropertyChanged("ActivityGroup")
                    ' In add mode this field's visibility depends on whether a value is present,
                    ' so its visibility binding is refreshed whenever the value changes.
                    Me.RaisePropertyChanged("ActivityGroup_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ActivityGroup", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Falls back to the English text Activity Group, the same default as ActivityGroupDsc_Label,
    ''' so the key and its description share a caption unless customised.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("ActivityGroup", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' The checked state mirrors whether a group is set.
    ''' </summary>
    Public Property ActivityGroup_IsChecked() As Boolean
        Get
            ' The flag is read through the ActivityGroup property rather than the model. It is
            ' True in design mode because of the placeholder, and False when no model is attached.
            Return (Me.ActivityGroup.HasValue = True)
        End Get
        Set(value As Boolean)
            ' Reading through the view-model getter means bOldValue is False whenever no model is
            ' attached. In that case the inner ActivityGroup setter also leaves everything
            ' unchanged.
            Dim oldValue As System.Nullable(Of System.Guid) = Me.ActivityGroup
            ' The old checked state is captured before the assignment so the edit record below
            ' holds what the box showed before.
            Dim bOldValue As Boolean = oldValue.HasValue
            If (value = False) Then
                Me.ActivityGroup = Nothing
            Else
                Me.ActivityGroup = Nothing
            End If
            ' These are raised after the assignment so bindings read the new state.
            Me.RaisePropertyChanged("ActivityGroup_IsChecked")
            Me.RaisePropertyChanged("ActivityGroup_Visible")
            ' This record is kept under ActivityGroup_IsChecked with a Boolean prior value. When a
            ' model is attached the inner setter also makes its own ActivityGroup record with the
            ' prior key, so one checkbox edit can produce two records.
            Me.PropertyModified("ActivityGroup_IsChecked", bOldValue, True)
        End Set
    End Property
    Public ReadOnly Property ActivityGroup_Visible() As Boolean
        Get
            ' The add-mode rule reads ActivityGroup through its getter. The notifications raised
            ' by the ActivityGroup setter and by ActivityGroup_IsChecked are what make a binding
            ' ask this property again.
            Select Case Me.UserCodeCheckVisibility("ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    ' In add mode the field is hidden while no group is set. In every other mode
                    ' it shows.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        If (Me.ActivityGroup.HasValue = False) Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip key is ActivityGroup, separate from ActivityGroupDsc's key, so the group key and
    ''' its description can carry different user tooltips.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ActivityGroup")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " ActivityGroupDsc "
    ''' <summary>
    ''' MaxLength 30 is carried by the attribute only. The setter stores any non-null length.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)> _
    Public Property ActivityGroupDsc() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ActivityGroupDsc Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' The text comes back unmodified. The MaxLength of 30 on the attribute is not
                ' applied on read either, so longer text already in the model is returned whole.
                Return (Me.ItemModel.ActivityGroupDsc)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' A null group description is ignored. Pass "" to blank it.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.ActivityGroupDsc
                ' Worked example: changing the text from "" to Arts, if ChangePropertyValue
                ' reports the change, raises ActivityGroupDsc and ActivityGroupDsc_Visible. In add
                ' mode under the conditional-code rule, the field then turns from hidden to shown.
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ActivityGroupDsc, value, "ActivityGroupDsc") = True) Then
                    Me.RaisePropertyChanged("ActivityGroupDsc")
                    ' The visibility binding is refreshed because add-mode visibility depends on
                    ' the text being non-empty.
                    Me.RaisePropertyChanged("ActivityGroupDsc_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ActivityGroupDsc", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityGroupDsc_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("ActivityGroupDsc", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ActivityGroupDsc_Visible() As Boolean
        Get
            ' Visibility is keyed on ActivityGroupDsc independently of ActivityGroup. Hiding the
            ' key through user settings leaves the description governed by its own setting and its
            ' own add-mode test.
            Select Case Me.UserCodeCheckVisibility("ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' Both Nothing and "" count as empty here.
                        If (Me.ActivityGroupDsc = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityGroupDsc_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ActivityGroupDsc")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " AgeFrom "
    ''' <summary>
    ''' The attribute names tblProspectusItem and column AgeFrom. Being a Byte, the value ranges
    ''' from 0 to 255, and a caller converting a larger Integer with CByte gets an OverflowException
    ''' before this setter is reached.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeFrom")> _
    Public Property AgeFrom() As System.Byte
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                ' Design mode returns 1 rather than 0, so a designer preview shows a non-default
                ' age.
                Return 1
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.AgeFrom)
            End If
            ' With no model this gives 0.
            Return Nothing
        End Get
        Set(value As System.Byte)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Byte = Me.ItemModel.AgeFrom
                ' No relation to AgeTo is enforced here. Each age bound is compared and stored on
                ' its own, so the order between the two depends on the values callers assign.
                If (Me.ChangePropertyValue(Of System.Byte)(Me.ItemModel.AgeFrom, value, "AgeFrom") = True) Then
                    ' This notification is raised before MarkAsModified and the Modified flags
                    ' below are set. Code that reacts to it synchronously still sees the row's
                    ' earlier Modified state.
                    Me.RaisePropertyChanged("AgeFrom")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("AgeFrom", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Falls back to the English text Age From when neither a user label nor a language string is
    ''' found.
    ''' </summary>
    Public ReadOnly Property AgeFrom_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("AgeFrom", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property AgeFrom_Visible() As Boolean
        Get
            ' AgeFrom stays visible in add mode even when it holds 0. Duration and Quantity, the
            ' two Int32 fields, are hidden there at 0.
            Select Case Me.UserCodeCheckVisibility("AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AgeFrom_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("AgeFrom")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " AgeTo "
    ''' <summary>
    ''' Same Byte layout as AgeFrom, also named against tblProspectusItem. Design mode returns 1 for
    ''' both, so a designer preview shows equal bounds.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeTo")> _
    Public Property AgeTo() As System.Byte
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return 1
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.AgeTo)
            End If
            ' Without a model this is 0 as well, so AgeFrom and AgeTo both read 0 until a model is
            ' attached.
            Return Nothing
        End Get
        Set(value As System.Byte)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Byte = Me.ItemModel.AgeTo
                ' Only AgeTo is notified. AgeTo_Visible does not read the value, so no other
                ' member of this field needs refreshing.
                If (Me.ChangePropertyValue(Of System.Byte)(Me.ItemModel.AgeTo, value, "AgeTo") = True) Then
                    Me.RaisePropertyChanged("AgeTo")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("AgeTo", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AgeTo_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("AgeTo", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property AgeTo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AgeTo_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("AgeTo")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " ContactID "
    ''' <summary>
    ''' Nullable key. An empty Nullable is returned when there is no model or no contact.
    ''' </summary>
    <VSEditor("tblContact", "ContactID")> _
    Public Property ContactID() As System.Nullable(Of System.Guid)
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return New System.Nullable(Of System.Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If (Me.ItemModel Is Nothing = False) Then
                If (Me.ItemModel.ContactID.HasValue = True) Then
                    Return (Me.ItemModel.ContactID)
                End If
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If (Me.ItemModel Is Nothing = False) Then
                ' oldValue comes from the model, not from the ContactID getter. Outside design
                ' mode the two agree, because the getter passes the model's Nullable through
                ' unchanged whether or not it has a value.
                Dim oldValue As System.Nullable(Of System.Guid) = Me.ItemModel.ContactID
                If (Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.ContactID, value, "ContactID") = True) Then
                    Me.RaisePropertyChanged("ContactID")
                    ' The visibility binding is refreshed because add-mode visibility follows
                    ' HasValue.
                    Me.RaisePropertyChanged("ContactID_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ContactID", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Falls back to the English text Contact ID. The label, the visibility setting and the tooltip
    ''' are all keyed on ContactID.
    ''' </summary>
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("ContactID", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' The checked state reflects only whether a contact key is present.
    ''' </summary>
    Public Property ContactID_IsChecked() As Boolean
        Get
            ' Reading through the ContactID property means a missing model gives False and design
            ' mode gives True.
            Return (Me.ContactID.HasValue = True)
        End Get
        Set(value As Boolean)
            ' bOldValue is captured through the getter, so it is False whenever no model is
            ' attached, and the inner ContactID setter then does nothing.
            Dim oldValue As System.Nullable(Of System.Guid) = Me.ContactID
            ' The previous checked flag is kept for the edit record.
            Dim bOldValue As Boolean = oldValue.HasValue
            If (value = False) Then
                Me.ContactID = Nothing
            Else
                Me.ContactID = Nothing
            End If
            ' Bindings are notified after the key is assigned.
            Me.RaisePropertyChanged("ContactID_IsChecked")
            Me.RaisePropertyChanged("ContactID_Visible")
            ' This setter has no model guard of its own. The two notifications and this checkbox
            ' record are therefore made even when the ContactID assignment above reached no model.
            Me.PropertyModified("ContactID_IsChecked", bOldValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' In add mode the field is hidden until a contact is set.
                        If (Me.ContactID.HasValue = False) Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ContactID")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " ContactName "
    ''' <summary>
    ''' MaxLength 100 is on the attribute only and is not enforced by the setter.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
    Public Property ContactName() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ContactName Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' Read straight from the model. This class does not tie ContactName to ContactID,
                ' so changing either one leaves the other as it was.
                Return (Me.ItemModel.ContactName)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' Nothing is ignored, so the name cannot be nulled through this setter.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.ContactName
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ContactName, value, "ContactName") = True) Then
                    Me.RaisePropertyChanged("ContactName")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ContactName", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("ContactName", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible() As Boolean
        Get
            ' Worked example: in add mode under the conditional-code rule, a name of Nothing or ""
            ' returns False. A name made of one space returns True, because only exact emptiness
            ' is tested.
            Select Case Me.UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' A null or empty name hides the field in add mode.
                        If (Me.ContactName = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactName_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ContactName")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " DescriptionDetail "
    ''' <summary>
    ''' MaxLength 4000 is declared on the attribute. The setter itself stores any non-null text.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)> _
    Public Property DescriptionDetail() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(DescriptionDetail Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' The attribute names tblProspectusItemLanguage for this column, yet the text is
                ' read from the same ItemModel as every other field here.
                Return (Me.ItemModel.DescriptionDetail)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' A null detail is ignored. An empty string clears it.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.DescriptionDetail
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.DescriptionDetail, value, "DescriptionDetail") = True) Then
                    Me.RaisePropertyChanged("DescriptionDetail")
                    ' The visibility binding is refreshed because add-mode visibility depends on
                    ' the detail being non-empty.
                    Me.RaisePropertyChanged("DescriptionDetail_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DescriptionDetail", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DescriptionDetail_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("DescriptionDetail", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property DescriptionDetail_Visible() As Boolean
        Get
            ' The add-mode rule tests this detail text alone. Text consisting only of whitespace
            ' counts as non-empty and shows the field.
            Select Case Me.UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' Nothing compares equal to "" here, so a null detail hides the field in
                        ' add mode.
                        If (Me.DescriptionDetail = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DescriptionDetail_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("DescriptionDetail")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " Duration "
    ''' <summary>
    ''' Int32 value. With no model the getter gives 0.
    ''' </summary>
    <VSEditor("tblServiceRequest", "Duration")> _
    Public Property Duration() As System.Int32
        Get
            ' Design mode returns 1, which is not 0. If the add-mode test in Duration_Visible is
            ' reached in the designer, the field shows.
            If (Bootstrapper.IsDesignMode = True) Then
                Return 1
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.Duration)
            End If
            ' Return Nothing converts to 0 for Int32, the same value that hides Duration in add
            ' mode. With no model attached, Duration_Visible under the conditional-code rule
            ' therefore returns False in add mode.
            Return Nothing
        End Get
        Set(value As System.Int32)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Int32 = Me.ItemModel.Duration
                ' Any Int32 is passed on, including 0 and negative values. No range is enforced in
                ' this setter.
                If (Me.ChangePropertyValue(Of System.Int32)(Me.ItemModel.Duration, value, "Duration") = True) Then
                    Me.RaisePropertyChanged("Duration")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Duration", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Duration_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("Duration", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Duration_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' Only exactly 0 hides the field in add mode. Negative values still show.
                        If (Me.Duration = 0) Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Duration_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("Duration")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " Frequency "
    ''' <summary>
    ''' Byte limits values to 0 to 255, and a missing model reads as 0.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Frequency")> _
    Public Property Frequency() As System.Byte
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return 1
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.Frequency)
            End If
            Return Nothing
        End Get
        Set(value As System.Byte)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Byte = Me.ItemModel.Frequency
                ' Only Frequency is notified. Frequency_Visible does not read the value, so
                ' nothing else needs refreshing.
                If (Me.ChangePropertyValue(Of System.Byte)(Me.ItemModel.Frequency, value, "Frequency") = True) Then
                    Me.RaisePropertyChanged("Frequency")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Frequency", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Frequency_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("Frequency", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' The conditional-code case shows this field in every view mode.
    ''' </summary>
    Public ReadOnly Property Frequency_Visible() As Boolean
        Get
            ' Zero is shown in add mode for Frequency, as it is for every Byte field here, in
            ' contrast to the Int32 fields Duration and Quantity.
            Select Case Me.UserCodeCheckVisibility("Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Frequency_ToolTip() As String
        Get
            ' Worked example: with no user tooltip, the language string Frequency_ToolTip is used
            ' if one exists. Otherwise the empty default is returned, so the tooltip is empty.
            Dim strTooltip As String = Me.UserDefinedToolTip("Frequency")
            If (strTooltip = "") Then
                ' Unlike most fields, an empty user tooltip falls back to the language string
                ' Frequency_ToolTip, whose default is empty.
                strTooltip = XperiosLanguage.GetLanguageString("Frequency_ToolTip", "")
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " FromDate "
    ''' <summary>
    ''' This read-only text view of FromDate has no setter and no model field of its own. The
    ''' FromDate setter raises FromDate_Formatted on change, so the displayed text follows the date
    ''' without a separate notification.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted() As String
        Get
            Dim strValue As String = ""
            ' A user-defined formatted value takes precedence. If there is none, the result is the
            ' date as day, abbreviated month name and two-digit year in the current UI culture.
            ' With no date it is the empty string.
            If (Me.UserGetFormattedValue("FromDate", strValue) = False) Then
                ' HasValue is read through the FromDate getter. In design mode the placeholder
                ' date is formatted, and without a model the result stays empty. String.Format
                ' receives the Nullable boxed, which boxes the inner DateTime, so the pattern
                ' applies to the date itself.
                If (Me.FromDate.HasValue = True) Then
                    ' Formatting uses CurrentUICulture, not CurrentCulture, so month abbreviations
                    ' follow the display language.
                    strValue = (String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FromDate))
                End If
            End If
            ' Worked example: under an English UI culture the fifth of March formats as 05-Mar-
            ' followed by the last two digits of the year. Another UI culture substitutes its own
            ' month abbreviation, and the time of day never appears.
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Nullable date. A missing model and an unset date both read as an empty Nullable.
    ''' </summary>
    <VSEditor("tblServiceRequest", "FromDate")> _
    Public Property FromDate() As System.Nullable(Of System.DateTime)
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                ' CDate parses this literal using the current culture's date rules, and it does so
                ' only in design mode. The run-time path never parses a date string.
                Return New System.Nullable(Of System.DateTime)(CDate("01-Jan-2000"))
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' The stored date is returned only when it has a value.
                If (Me.ItemModel.FromDate.HasValue = True) Then
                    Return (Me.ItemModel.FromDate)
                End If
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Nullable(Of System.DateTime) = Me.ItemModel.FromDate
                ' Clearing and setting the date both come through here, including the assignments
                ' made by FromDate_IsChecked. All three notifications depend on the answer from
                ' ChangePropertyValue.
                If (Me.ChangePropertyValue(Of System.Nullable(Of System.DateTime))(Me.ItemModel.FromDate, value, "FromDate") = True) Then
                    Me.RaisePropertyChanged("FromDate")
                    ' The formatted text and visibility are refreshed together with the date
                    ' because both are derived from it.
                    Me.RaisePropertyChanged("FromDate_Formatted")
                    Me.RaisePropertyChanged("FromDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("FromDate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FromDate_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("FromDate", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' The checked state tracks whether a date is set.
    ''' </summary>
    Public Property FromDate_IsChecked() As Boolean
        Get
            ' True exactly when FromDate has a value. Because this reads the FromDate getter,
            ' design mode shows it checked and a missing model shows it unchecked.
            Return (Me.FromDate.HasValue = True)
        End Get
        Set(value As Boolean)
            ' The old state is read through the getter before the assignment. Without a model both
            ' the read and the assignment see no date, yet the notifications and the edit record
            ' below still run.
            Dim oldValue As System.Nullable(Of System.DateTime) = Me.FromDate
            Dim bOldValue As Boolean = oldValue.HasValue
            If (value = False) Then
                ' Unchecking clears the date. The setter below then raises FromDate,
                ' FromDate_Formatted and FromDate_Visible only if ChangePropertyValue reports a
                ' change.
                Me.FromDate = Nothing
            Else
                ' Checking the box always stores today's local date with the time part removed.
                ' Any date already held is replaced.
                Me.FromDate = New System.Nullable(Of System.DateTime)(System.DateTime.Now.Date)
            End If
            ' FromDate_Visible is raised here even when the inner setter has already raised it. A
            ' change that ChangePropertyValue accepts therefore notifies it twice, and an
            ' unchanged date still notifies it once.
            Me.RaisePropertyChanged("FromDate_IsChecked")
            Me.RaisePropertyChanged("FromDate_Visible")
            ' The edit is recorded against the checked flag, using the HasValue state captured
            ' before the assignment, not the date itself.
            Me.PropertyModified("FromDate_IsChecked", bOldValue, True)
        End Set
    End Property
    Public ReadOnly Property FromDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    ' In add mode the field is hidden while there is no date.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        If (Me.FromDate.HasValue = False) Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FromDate_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("FromDate")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " Prospectus "
    ''' <summary>
    ''' Nullable key. An empty Nullable means either no model or no value.
    ''' </summary>
    <VSEditor("tblProspectus", "Prospectus")> _
    Public Property Prospectus() As System.Nullable(Of System.Guid)
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return New System.Nullable(Of System.Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If (Me.ItemModel Is Nothing = False) Then
                If (Me.ItemModel.Prospectus.HasValue = True) Then
                    Return (Me.ItemModel.Prospectus)
                End If
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Nullable(Of System.Guid) = Me.ItemModel.Prospectus
                ' Prospectus and ProspectusDsc are stored independently. Setting the key does not
                ' change the description, and the reverse holds too.
                If (Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.Prospectus, value, "Prospectus") = True) Then
                    Me.RaisePropertyChanged("Prospectus")
                    ' The visibility binding is refreshed because add-mode visibility depends on
                    ' HasValue.
                    Me.RaisePropertyChanged("Prospectus_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Prospectus", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Prospectus_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("Prospectus", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' The checked state mirrors Prospectus.HasValue.
    ''' </summary>
    Public Property Prospectus_IsChecked() As Boolean
        Get
            Return (Me.Prospectus.HasValue = True)
        End Get
        Set(value As Boolean)
            Dim oldValue As System.Nullable(Of System.Guid) = Me.Prospectus
            ' The old checked flag is captured for the edit record.
            Dim bOldValue As Boolean = oldValue.HasValue
            If (value = False) Then
                Me.Prospectus = Nothing
            Else
                Me.Prospectus = Nothing
            End If
            ' Bindings are notified after the value is assigned.
            Me.RaisePropertyChanged("Prospectus_IsChecked")
            Me.RaisePropertyChanged("Prospectus_Visible")
            ' As in the other _IsChecked setters, the checkbox record is written whether or not
            ' the Prospectus assignment reached a model.
            Me.PropertyModified("Prospectus_IsChecked", bOldValue, True)
        End Set
    End Property
    Public ReadOnly Property Prospectus_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' In add mode the field is hidden while no prospectus is set.
                        If (Me.Prospectus.HasValue = False) Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Prospectus_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("Prospectus")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " ProspectusDsc "
    ''' <summary>
    ''' MaxLength 100 is on the attribute only. The setter does not check it.
    ''' </summary>
    <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=100)> _
    Public Property ProspectusDsc() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ProspectusDsc Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.ProspectusDsc)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' A null description is dropped. Only non-null text reaches the model.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.ProspectusDsc
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ProspectusDsc, value, "ProspectusDsc") = True) Then
                    Me.RaisePropertyChanged("ProspectusDsc")
                    ' The visibility binding is refreshed because add-mode visibility depends on
                    ' non-empty text.
                    Me.RaisePropertyChanged("ProspectusDsc_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ProspectusDsc", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProspectusDsc_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("ProspectusDsc", strValue) = False) Then
                ' Falls back to the English text Prospectus, the same default as Prospectus_Label,
                ' so the key and the description share a caption unless customised.
                Return XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ProspectusDsc_Visible() As Boolean
        Get
            ' Worked example: in add mode a description of Nothing returns False. Once a non-empty
            ' description is assigned and accepted, the setter raises ProspectusDsc_Visible and
            ' this property evaluates to True.
            Select Case Me.UserCodeCheckVisibility("ProspectusDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' Both a null and an empty description hide the field in add mode.
                        If (Me.ProspectusDsc = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProspectusDsc_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ProspectusDsc")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " ProspectusItem "
    ''' <summary>
    ''' Required key. A missing model reads as the type's default rather than Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ProspectusItem")> _
    Public Property ProspectusItem() As System.Guid
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' Like AcademicYear, Activity, ServiceRequest and ServiceType, this non-nullable
                ' key has no _IsChecked companion. Its conditional-code rule also shows it in
                ' every view mode.
                Return (Me.ItemModel.ProspectusItem)
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Assigning Nothing passes the Guid default, and it is handled like any other value.
            ' Only the string properties here have a null guard.
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Guid = Me.ItemModel.ProspectusItem
                If (Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.ProspectusItem, value, "ProspectusItem") = True) Then
                    Me.RaisePropertyChanged("ProspectusItem")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ProspectusItem", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProspectusItem_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("ProspectusItem", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ProspectusItem")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " Quantity "
    ''' <summary>
    ''' Int32 value. With no model the getter gives 0.
    ''' </summary>
    <VSEditor("tblServiceRequest", "Quantity")> _
    Public Property Quantity() As System.Int32
        Get
            ' Design mode returns 1, so the add-mode zero test in Quantity_Visible would not hide
            ' a designer preview.
            If (Bootstrapper.IsDesignMode = True) Then
                Return 1
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.Quantity)
            End If
            ' Without a model this is 0. In add mode under the conditional-code rule, that hides
            ' Quantity, just as Duration is hidden.
            Return Nothing
        End Get
        Set(value As System.Int32)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Int32 = Me.ItemModel.Quantity
                If (Me.ChangePropertyValue(Of System.Int32)(Me.ItemModel.Quantity, value, "Quantity") = True) Then
                    Me.RaisePropertyChanged("Quantity")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Quantity", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Quantity_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("Quantity", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Quantity_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' Only exactly 0 hides the field in add mode. Any other value, including a
                        ' negative one, shows.
                        If (Me.Quantity = 0) Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Quantity_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("Quantity")
            If (strTooltip = "") Then
                ' An empty user tooltip falls back to the language string Quantity_ToolTip, whose
                ' default is empty.
                strTooltip = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "")
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " ServiceRequest "
    ''' <summary>
    ''' Required key. Without a model the getter falls through to the type's default.
    ''' </summary>
    <VSEditor("tblServiceRequest", "ServiceRequest")> _
    Public Property ServiceRequest() As System.Guid
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' The service request key is read like any other field. Nothing in this class
                ' treats it as read-only, so the setter below can replace it and mark the row
                ' modified.
                Return (Me.ItemModel.ServiceRequest)
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Guid = Me.ItemModel.ServiceRequest
                If (Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.ServiceRequest, value, "ServiceRequest") = True) Then
                    Me.RaisePropertyChanged("ServiceRequest")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ServiceRequest", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceRequest_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("ServiceRequest", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("ServiceRequest", "Service Request")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ServiceRequest_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceRequest")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceRequest_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ServiceRequest")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " ServiceType "
    ''' <summary>
    ''' Required key. Reads as its default when no model is present.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceType")> _
    Public Property ServiceType() As System.Guid
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.ServiceType)
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Guid = Me.ItemModel.ServiceType
                If (Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.ServiceType, value, "ServiceType") = True) Then
                    Me.RaisePropertyChanged("ServiceType")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ServiceType", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("ServiceType", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            ' The tooltip is looked up under ServiceType. Only when that answer is empty is the
            ' language key ServiceType_ToolTip, formed by appending _ToolTip, consulted.
            Dim strTooltip As String = Me.UserDefinedToolTip("ServiceType")
            If (strTooltip = "") Then
                ' An empty user tooltip falls back to the language string ServiceType_ToolTip,
                ' whose default is empty.
                strTooltip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "")
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " StartDateOption "
    ''' <summary>
    ''' Byte value from 0 to 255. A missing model reads as 0.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")> _
    Public Property StartDateOption() As System.Byte
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return 1
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' The attribute names tblServiceType for this column. The Byte is stored without
                ' interpretation, so any value from 0 to 255 is accepted.
                Return (Me.ItemModel.StartDateOption)
            End If
            Return Nothing
        End Get
        Set(value As System.Byte)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Byte = Me.ItemModel.StartDateOption
                If (Me.ChangePropertyValue(Of System.Byte)(Me.ItemModel.StartDateOption, value, "StartDateOption") = True) Then
                    Me.RaisePropertyChanged("StartDateOption")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("StartDateOption", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartDateOption_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("StartDateOption", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property StartDateOption_Visible() As Boolean
        Get
            ' Shown in add mode even at 0. Only the user setting from UserCodeCheckVisibility can
            ' hide this field.
            Select Case Me.UserCodeCheckVisibility("StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StartDateOption_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("StartDateOption")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TeacherID "
    ''' <summary>
    ''' Nullable key. An empty Nullable stands for either no model or no teacher.
    ''' </summary>
    <VSEditor("tblProspectusItem", "TeacherID")> _
    Public Property TeacherID() As System.Nullable(Of System.Guid)
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return New System.Nullable(Of System.Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If (Me.ItemModel Is Nothing = False) Then
                If (Me.ItemModel.TeacherID.HasValue = True) Then
                    Return (Me.ItemModel.TeacherID)
                End If
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Nullable(Of System.Guid) = Me.ItemModel.TeacherID
                If (Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.TeacherID, value, "TeacherID") = True) Then
                    Me.RaisePropertyChanged("TeacherID")
                    ' The visibility binding is refreshed because add-mode visibility depends on
                    ' HasValue.
                    Me.RaisePropertyChanged("TeacherID_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TeacherID", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TeacherID", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' The checked state is true exactly when a teacher key is present.
    ''' </summary>
    Public Property TeacherID_IsChecked() As Boolean
        Get
            Return (Me.TeacherID.HasValue = True)
        End Get
        Set(value As Boolean)
            ' bOldValue follows HasValue of the view-model getter, not of the model field
            ' directly. The two differ only in design mode, where the getter returns a placeholder
            ' that has a value.
            Dim oldValue As System.Nullable(Of System.Guid) = Me.TeacherID
            ' The previous checked flag is kept for the edit record.
            Dim bOldValue As Boolean = oldValue.HasValue
            If (value = False) Then
                Me.TeacherID = Nothing
            Else
                Me.TeacherID = Nothing
            End If
            ' Bindings are notified after the assignment.
            Me.RaisePropertyChanged("TeacherID_IsChecked")
            Me.RaisePropertyChanged("TeacherID_Visible")
            Me.PropertyModified("TeacherID_IsChecked", bOldValue, True)
        End Set
    End Property
    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' In add mode the field is hidden until a teacher is set.
                        If (Me.TeacherID.HasValue = False) Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("TeacherID")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermDsc1 "
    ''' <summary>
    ''' MaxLength 50 appears only on the attribute. The setter accepts longer text.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermDsc1", MaxLength:=50)> _
    Public Property TermDsc1() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                ' All six term descriptions show this same design-time placeholder, named after
                ' AcademicYearTermDsc rather than the individual term.
                Return "(AcademicYearTermDsc Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermDsc1)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' Nothing is ignored, so this term text cannot be nulled here.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.TermDsc1
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.TermDsc1, value, "TermDsc1") = True) Then
                    Me.RaisePropertyChanged("TermDsc1")
                    ' The visibility binding is refreshed because add-mode visibility depends on
                    ' the text.
                    Me.RaisePropertyChanged("TermDsc1_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermDsc1", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermDsc1_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermDsc1", strValue) = False) Then
                ' The label key is TermDsc1 while the tooltip key is AcademicYearTermDsc. Each
                ' term can therefore carry its own label, but all six share one tooltip.
                Return XperiosLanguage.GetLanguageString("TermDsc1", "Term Dsc 1")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermDsc1_Visible() As Boolean
        Get
            ' Each TermDsc field decides its add-mode visibility from its own text. Terms with
            ' empty descriptions are hidden one by one while filled terms show.
            Select Case Me.UserCodeCheckVisibility("TermDsc1")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' A null or empty term hides the field in add mode.
                        If (Me.TermDsc1 = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermDsc1_ToolTip() As String
        Get
            ' All six term tooltips read the shared key AcademicYearTermDsc, not their own
            ' property name, so one user-defined tooltip applies to every term.
            Dim strTooltip As String = Me.UserDefinedToolTip("AcademicYearTermDsc")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermDsc2 "
    ''' <summary>
    ''' MaxLength 50 is declared on the attribute only.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermDsc2", MaxLength:=50)> _
    Public Property TermDsc2() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(AcademicYearTermDsc Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermDsc2)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' A null term description is ignored.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.TermDsc2
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.TermDsc2, value, "TermDsc2") = True) Then
                    Me.RaisePropertyChanged("TermDsc2")
                    ' Raised together with TermDsc2 and only when ChangePropertyValue reports a
                    ' change, so TermDsc2_Visible re-reads the new text in add mode.
                    Me.RaisePropertyChanged("TermDsc2_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermDsc2", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermDsc2_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermDsc2", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermDsc2", "Term Dsc 2")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermDsc2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermDsc2")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' Nothing and "" both hide this term in add mode.
                        If (Me.TermDsc2 = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermDsc2_ToolTip() As String
        Get
            ' Reads the same shared key as TermDsc1. Editing that single user tooltip changes the
            ' tooltip of every term description at once.
            Dim strTooltip As String = Me.UserDefinedToolTip("AcademicYearTermDsc")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermDsc3 "
    ''' <summary>
    ''' MaxLength 50 is declared on the attribute only.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermDsc3", MaxLength:=50)> _
    Public Property TermDsc3() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(AcademicYearTermDsc Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermDsc3)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' Null assignments are dropped.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.TermDsc3
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.TermDsc3, value, "TermDsc3") = True) Then
                    Me.RaisePropertyChanged("TermDsc3")
                    ' As with the other terms, the visibility notification is tied to an accepted
                    ' change of this term's own text.
                    Me.RaisePropertyChanged("TermDsc3_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermDsc3", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermDsc3_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermDsc3", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermDsc3", "Term Dsc 3")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermDsc3_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermDsc3")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' A null or empty term hides the field in add mode.
                        If (Me.TermDsc3 = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermDsc3_ToolTip() As String
        Get
            ' Shared tooltip key again. A per-term tooltip is not possible through this getter.
            Dim strTooltip As String = Me.UserDefinedToolTip("AcademicYearTermDsc")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermDsc4 "
    ''' <summary>
    ''' MaxLength 50 is declared on the attribute only.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermDsc4", MaxLength:=50)> _
    Public Property TermDsc4() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(AcademicYearTermDsc Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermDsc4)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' Null assignments are dropped.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.TermDsc4
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.TermDsc4, value, "TermDsc4") = True) Then
                    Me.RaisePropertyChanged("TermDsc4")
                    ' Raised only for an accepted change, so re-entering the same text for term 4
                    ' refreshes neither TermDsc4 nor its visibility.
                    Me.RaisePropertyChanged("TermDsc4_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermDsc4", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermDsc4_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermDsc4", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermDsc4", "Term Dsc 4")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermDsc4_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermDsc4")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' Both Nothing and "" hide the field in add mode.
                        If (Me.TermDsc4 = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermDsc4_ToolTip() As String
        Get
            ' TermDsc4 uses the shared AcademicYearTermDsc tooltip, as every term description
            ' does.
            Dim strTooltip As String = Me.UserDefinedToolTip("AcademicYearTermDsc")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermDsc5 "
    ''' <summary>
    ''' MaxLength 50 is declared on the attribute only.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermDsc5", MaxLength:=50)> _
    Public Property TermDsc5() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(AcademicYearTermDsc Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermDsc5)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' Null assignments are dropped.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.TermDsc5
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.TermDsc5, value, "TermDsc5") = True) Then
                    Me.RaisePropertyChanged("TermDsc5")
                    ' Refreshes TermDsc5_Visible so that, in add mode, term 5 appears once it has
                    ' text and disappears if it is set back to "".
                    Me.RaisePropertyChanged("TermDsc5_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermDsc5", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermDsc5_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermDsc5", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermDsc5", "Term Dsc 5")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermDsc5_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermDsc5")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' Empty or null text hides this term in add mode.
                        If (Me.TermDsc5 = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermDsc5_ToolTip() As String
        Get
            ' Term 5 also reads the shared tooltip key, not one named after TermDsc5.
            Dim strTooltip As String = Me.UserDefinedToolTip("AcademicYearTermDsc")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermDsc6 "
    ''' <summary>
    ''' MaxLength 50 is declared on the attribute only.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermDsc6", MaxLength:=50)> _
    Public Property TermDsc6() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(AcademicYearTermDsc Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermDsc6)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' Null assignments are dropped.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.TermDsc6
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.TermDsc6, value, "TermDsc6") = True) Then
                    Me.RaisePropertyChanged("TermDsc6")
                    ' Visibility of term 6 is refreshed together with its value, matching the
                    ' other five terms.
                    Me.RaisePropertyChanged("TermDsc6_Visible")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermDsc6", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermDsc6_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermDsc6", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermDsc6", "Term Dsc 6")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermDsc6_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermDsc6")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' Empty or null text hides this term in add mode.
                        If (Me.TermDsc6 = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermDsc6_ToolTip() As String
        Get
            ' The last of the six term tooltips reading AcademicYearTermDsc, so all six show
            ' identical text.
            Dim strTooltip As String = Me.UserDefinedToolTip("AcademicYearTermDsc")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermRequired1 "
    ''' <summary>
    ''' Boolean flag for term 1. With no model, and in design mode, the getter gives False.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired1")> _
    Public Property TermRequired1() As System.Boolean
        Get
            ' Design mode returns False here, unlike the Byte and Int32 fields, which return 1. In
            ' the designer every TermRequired flag therefore appears unset.
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermRequired1)
            End If
            ' Nothing for a Boolean is False, so a missing model reads as not required.
            Return Nothing
        End Get
        Set(value As System.Boolean)
            ' Assigning Nothing to this Boolean passes False. No link to TermDsc1 is enforced, so
            ' a flag can be set for a term whose description is empty.
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Boolean = Me.ItemModel.TermRequired1
                ' Toggling raises only TermRequired1. TermRequired1_Visible does not read the
                ' flag.
                If (Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.TermRequired1, value, "TermRequired1") = True) Then
                    Me.RaisePropertyChanged("TermRequired1")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermRequired1", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired1_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermRequired1", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermRequired1", "Term Required 1")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermRequired1_Visible() As Boolean
        Get
            ' The conditional-code case shows this flag in every view mode.
            Select Case Me.UserCodeCheckVisibility("TermRequired1")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip key is TermRequired1. Unlike the term descriptions, each required flag has a
    ''' tooltip key of its own.
    ''' </summary>
    Public ReadOnly Property TermRequired1_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("TermRequired1")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermRequired2 "
    ''' <summary>
    ''' Boolean flag for term 2. It reads False without a model.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired2")> _
    Public Property TermRequired2() As System.Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermRequired2)
            End If
            Return Nothing
        End Get
        Set(value As System.Boolean)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Boolean = Me.ItemModel.TermRequired2
                ' Same gate as the other flags: TermRequired2 is notified only for an accepted
                ' change, while the modified flags and the edit record follow regardless.
                If (Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.TermRequired2, value, "TermRequired2") = True) Then
                    Me.RaisePropertyChanged("TermRequired2")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermRequired2", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired2_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermRequired2", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermRequired2", "Term Required 2")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermRequired2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermRequired2")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermRequired2_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("TermRequired2")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermRequired3 "
    ''' <summary>
    ''' Boolean flag for term 3. It reads False without a model.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired3")> _
    Public Property TermRequired3() As System.Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermRequired3)
            End If
            Return Nothing
        End Get
        Set(value As System.Boolean)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Boolean = Me.ItemModel.TermRequired3
                ' A change to term 3's flag notifies only TermRequired3. Its visibility and label
                ' never depend on the flag.
                If (Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.TermRequired3, value, "TermRequired3") = True) Then
                    Me.RaisePropertyChanged("TermRequired3")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermRequired3", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired3_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermRequired3", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermRequired3", "Term Required 3")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermRequired3_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermRequired3")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermRequired3_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("TermRequired3")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermRequired4 "
    ''' <summary>
    ''' Boolean flag for term 4. It reads False without a model.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired4")> _
    Public Property TermRequired4() As System.Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermRequired4)
            End If
            Return Nothing
        End Get
        Set(value As System.Boolean)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Boolean = Me.ItemModel.TermRequired4
                ' Term 4's flag is stored on the model that the attribute associates with
                ' tblServiceRequest, while its description is named against tblAcademicYearTerm.
                If (Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.TermRequired4, value, "TermRequired4") = True) Then
                    Me.RaisePropertyChanged("TermRequired4")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermRequired4", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired4_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermRequired4", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermRequired4", "Term Required 4")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermRequired4_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermRequired4")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermRequired4_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("TermRequired4")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermRequired5 "
    ''' <summary>
    ''' Boolean flag for term 5. It reads False without a model.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired5")> _
    Public Property TermRequired5() As System.Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermRequired5)
            End If
            Return Nothing
        End Get
        Set(value As System.Boolean)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Boolean = Me.ItemModel.TermRequired5
                ' As with the other flags, setting term 5 to its current value raises no
                ' notification here.
                If (Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.TermRequired5, value, "TermRequired5") = True) Then
                    Me.RaisePropertyChanged("TermRequired5")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermRequired5", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired5_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermRequired5", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermRequired5", "Term Required 5")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermRequired5_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermRequired5")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermRequired5_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("TermRequired5")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " TermRequired6 "
    ''' <summary>
    ''' Boolean flag for term 6. It reads False without a model.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired6")> _
    Public Property TermRequired6() As System.Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Return (Me.ItemModel.TermRequired6)
            End If
            Return Nothing
        End Get
        Set(value As System.Boolean)
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.Boolean = Me.ItemModel.TermRequired6
                ' The sixth flag completes the set. Each flag is stored and notified independently
                ' of the others, so any combination of the six can be held.
                If (Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.TermRequired6, value, "TermRequired6") = True) Then
                    Me.RaisePropertyChanged("TermRequired6")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("TermRequired6", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired6_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("TermRequired6", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("TermRequired6", "Term Required 6")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TermRequired6_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermRequired6")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermRequired6_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("TermRequired6")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region

#Region " Title "
    ''' <summary>
    ''' MaxLength 200 is on the attribute only. The setter does not check length.
    ''' </summary>
    <VSEditor("", "Title", MaxLength:=200)> _
    Public Property Title() As System.String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(Title Value)"
            End If
            If (Me.ItemModel Is Nothing = False) Then
                ' Read straight from the model. As with the other strings, a null title is
                ' returned as Nothing.
                Return (Me.ItemModel.Title)
            End If
            Return Nothing
        End Get
        Set(value As System.String)
            ' A null title is ignored. Assign "" to blank it.
            If (value Is Nothing) Then
                Return
            End If
            If (Me.ItemModel Is Nothing = False) Then
                Dim oldValue As System.String = Me.ItemModel.Title
                ' A title change raises Title only. The flags and the edit record below follow
                ' whether or not the text differed.
                If (Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Title, value, "Title") = True) Then
                    Me.RaisePropertyChanged("Title")
                End If
                Me.ItemModel.MarkAsModified()

                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Title", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Title_Label() As String
        Get
            Dim strValue As String = ""
            If (Me.UserGetLabelDsc("Title", strValue) = False) Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Title_Visible() As Boolean
        Get
            ' Worked example: in add mode under the conditional-code rule, Title = "" returns
            ' False and any non-empty title returns True. In every other view mode the title shows
            ' whatever it holds.
            Select Case Me.UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Conditional_Code
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode) Then
                        ' A null or empty title hides the field in add mode.
                        If (Me.Title = "") Then
                            Return False
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Display_Always
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Title_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("Title")
            If (strTooltip = "") Then
                strTooltip = ""
            End If
            Return strTooltip
        End Get
    End Property

#End Region
#End Region

End Class
