' Wraps one Group_SelectOnLineAvailabilityModel item so a list view can bind to its fields, and
' keeps its parent collection aware of edits. Each field follows the same pattern: a value
' property that reads from ItemModel, or a fixed value in design mode. Its setter pushes the value
' into the model, raises change notifications, marks the model, the item and (when attached) the
' parent collection as modified, and then reports the old value through PropertyModified.
' Companion _Label, _ToolTip and _Visible properties take user-defined overrides first and fall
' back to localized defaults or view-mode rules. The constructor links the item to its collection
' and runs the base initialisation.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports System
Imports System.ComponentModel

''' <summary>
''' Every field region repeats one template, so a change to the notification or modified-flag
''' sequence has to be made in each setter to keep the fields consistent.
''' </summary>
Public Class Group_SelectOnLineAvailabilityViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' The cast assumes the base ParentListCollection holds this specific collection type; CType
    ''' throws InvalidCastException if it holds another type, and yields Nothing when no collection
    ''' was assigned, as happens in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Group_SelectOnLineAvailabilityViewModelCollection
        Get
            Return CType(Me.ParentListCollection, Group_SelectOnLineAvailabilityViewModelCollection)
        End Get
    End Property

#Region "ItemModel"
    ''' <summary>
    ''' The typed model lives in the base class's ItemModelBase, so the base class and this wrapper
    ''' always share one model instance; a Nothing model makes every getter return its empty default
    ''' and every setter do nothing.
    ''' </summary>
    Public Property ItemModel As Group_SelectOnLineAvailabilityModel
        Get
            Return CType(MyBase.ItemModelBase, Group_SelectOnLineAvailabilityModel)
        End Get
        Set(value As Group_SelectOnLineAvailabilityModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
#End Region

#Region "Properties"
#Region "ActivityLevel"
    ''' <summary>
    ''' Nullable Guid field: Nothing means no value is chosen. The _IsChecked and _Visible
    ''' companions below both depend on whether it has a value.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityLevel")>
    Public Property ActivityLevel As System.Guid?
        Get
            ' Design mode short-circuits before ItemModel is touched, so designers get a fixed
            ' value even though the constructor never wired up a parent or model.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Passes the model's value through when it has one and gives an untyped-safe
                ' Nothing otherwise, so a missing value always arrives as a Nothing Guid? rather
                ' than a default Guid.
                Return If(ItemModel.ActivityLevel.HasValue, ItemModel.ActivityLevel, CType(Nothing, System.Guid?))
            Else
                Return CType(Nothing, System.Guid?)
            End If

        End Get
        Set(value As System.Guid?)
            ' With no model the assignment is dropped silently: no notification, no modified flags
            ' and no PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue receives the model
                ' property, so PropertyModified below reports the value as it was before this
                ' assignment.
                Dim OldValue As System.Guid? = ItemModel.ActivityLevel
                ' Notifications are raised only when ChangePropertyValue returns True.
                ' ActivityLevel_Visible is refreshed as well because, in SubListItem mode,
                ' visibility depends on whether this value is Nothing.
                If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") Then
                    RaisePropertyChanged("ActivityLevel")
                    RaisePropertyChanged("ActivityLevel_Visible")
                End If
                ' These modified marks run whether or not ChangePropertyValue reported a change,
                ' so assigning the same value again still flags the model, the item and possibly
                ' the collection as modified.
                Me.ItemModel.MarkAsModified()
                ' Only an attached item propagates the modified flag to its parent collection; a
                ' detached item keeps the change to itself and its model.
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Called last, after all flags are set, passing the pre-change value captured
                ' above.
                PropertyModified("ActivityLevel", OldValue:=OldValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label takes the user-defined description when UserGetLabelDsc returns True, using
    ''' whatever Dsc holds after that call; otherwise it uses the localized string keyed by the
    ''' field name with a built-in English default.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ActivityLevel", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' The checkbox reads as checked exactly when ActivityLevel has a value, so it has no storage
    ''' of its own.
    ''' </summary>
    Public Property ActivityLevel_IsChecked As Boolean
        Get
            Return (ActivityLevel.HasValue)
        End Get
        Set(value As Boolean)
            ' Records the checked state before any clearing so PropertyModified can report it.
            Dim OldValue As Boolean = (ActivityLevel.HasValue)
            ' Only unchecking acts on the data: False routes through the ActivityLevel setter with
            ' Nothing, which runs that setter's full notification and modified-flag sequence. True
            ' leaves the value untouched. For example, if the value is set and IsChecked is set to
            ' False, ActivityLevel becomes Nothing, IsChecked then reads False, and
            ' PropertyModified gets OldValue True.
            If value = False Then
                ActivityLevel = Nothing
            End If
            ' These notifications and the PropertyModified call run for both True and False, even
            ' when nothing in the model changed.
            RaisePropertyChanged("ActivityLevel_IsChecked")
            RaisePropertyChanged("ActivityLevel_Visible")
            PropertyModified("ActivityLevel_IsChecked", OldValue:=OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Two-level rule: an explicit developer Hide or Show from UserCodeCheckVisibility wins
    ''' outright; only when it is Notspecified does the view mode decide.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityLevel")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                ' In SubListItem mode an unset field is hidden to keep sub-list rows compact, so
                ' Nothing gives False and any Guid gives True. Every other view mode shows the
                ' field.
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SubListItem Then
                    If Me.ActivityLevel Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
            ' Reached only if UserCodeCheckVisibility returns an enum value other than Hide, Show
            ' or Notspecified; such values hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip wins when it returns text. VB's = treats Nothing and "" as equal, so
    ''' either result falls back to the localized tooltip with its English default.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("ActivityLevel")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "ActivitySection"
    ''' <summary>
    ''' Same nullable Guid pattern as ActivityLevel: Nothing means unset, and the setter also
    ''' refreshes ActivitySection_Visible because sub-list visibility depends on the value.
    ''' </summary>
    <VSEditor("tblGroup", "ActivitySection")>
    Public Property ActivitySection As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return If(ItemModel.ActivitySection.HasValue, ItemModel.ActivitySection, CType(Nothing, System.Guid?))
            Else
                Return CType(Nothing, System.Guid?)
            End If

        End Get
        Set(value As System.Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid? = ItemModel.ActivitySection
                If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") Then
                    RaisePropertyChanged("ActivitySection")
                    RaisePropertyChanged("ActivitySection_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivitySection", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ActivitySection", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears ActivitySection through its setter; checking changes no data but still
    ''' raises notifications and reports the previous checked state.
    ''' </summary>
    Public Property ActivitySection_IsChecked As Boolean
        Get
            Return (ActivitySection.HasValue)
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = (ActivitySection.HasValue)
            If value = False Then
                ActivitySection = Nothing
            End If
            RaisePropertyChanged("ActivitySection_IsChecked")
            RaisePropertyChanged("ActivitySection_Visible")
            PropertyModified("ActivitySection_IsChecked", OldValue:=OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Hide and Show override everything. With Notspecified, SubListItem rows hide the field while
    ''' it is Nothing, and other view modes always show it.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivitySection")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SubListItem Then
                    If Me.ActivitySection Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("ActivitySection")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("ActivitySection_ToolTip", "Enter Activity Section")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "AgeFrom"
    ''' <summary>
    ''' Byte field, so it holds 0 to 255. Unlike the nullable fields it has no _IsChecked companion,
    ''' because it always has a value.
    ''' </summary>
    <VSEditor("tblGroup", "AgeFrom")>
    Public Property AgeFrom As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 while a missing model returns 0, so a designer preview and
                ' a detached runtime item show different values.
                Return CType(1, Byte)
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AgeFrom
            Else
                Return CType(0, Byte)
            End If

        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Byte = ItemModel.AgeFrom
                ' Only AgeFrom itself is notified on change; its visibility does not depend on the
                ' value, so no _Visible notification is needed.
                If ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") Then
                    RaisePropertyChanged("AgeFrom")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("AgeFrom", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AgeFrom", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable and text fields, the value plays no part here.
    ''' </summary>
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AgeFrom")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                ' The Select Case holds only Case Else, so under Notspecified every view mode,
                ' including SubListItem, shows the field even at 0.
                Select Case Me.ViewMode
                    Case Else
                        Return True
                End Select
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("AgeFrom")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("AgeFrom_ToolTip", "Enter Age From")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "AgeTo"
    ''' <summary>
    ''' Byte field mirroring AgeFrom: design mode gives 1 and a missing model gives 0. The pair is
    ''' stored independently, with nothing here relating AgeTo to AgeFrom.
    ''' </summary>
    <VSEditor("tblGroup", "AgeTo")>
    Public Property AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType(1, Byte)
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AgeTo
            Else
                Return CType(0, Byte)
            End If

        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Byte = ItemModel.AgeTo
                If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") Then
                    RaisePropertyChanged("AgeTo")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("AgeTo", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AgeTo", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' As with AgeFrom, only the developer override can hide this field; Notspecified always yields
    ''' True.
    ''' </summary>
    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AgeTo")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Select Case Me.ViewMode
                    Case Else
                        Return True
                End Select
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("AgeTo")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("AgeTo_ToolTip", "Enter Age To")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "Audience"
    ''' <summary>
    ''' Text field. The MaxLength of 4000 is declared on the attribute only; the setter itself does
    ''' not shorten or reject longer strings.
    ''' </summary>
    <VSEditor("tblGroup", "Audience", MaxLength:=4000)>
    Public Property Audience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Audience
            Else
                Return CType(Nothing, String)
            End If

        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, just like a missing model, so the text can be
            ' emptied with "" but never set back to Nothing through this property.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.Audience
                If ChangePropertyValue(ItemModel.Audience, value, "Audience") Then
                    RaisePropertyChanged("Audience")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Audience", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property Audience_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("Audience", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property Audience_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Audience")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SubListItem Then
                    ' Since VB's = treats Nothing as equal to "", a sub-list row hides Audience
                    ' when the model holds either one.
                    If Me.Audience = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Audience_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("Audience")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("Audience_ToolTip", "Enter Audience")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "ContactName"
    ''' <summary>
    ''' Unlike the other fields, which are tagged with tblGroup, this one is tagged with tblContact
    ''' in its VSEditor attribute; its value still comes from the same ItemModel.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactName
            Else
                Return CType(Nothing, String)
            End If

        End Get
        Set(value As String)
            ' Same guard as the other text setters: Nothing is dropped before OldValue is
            ' captured, so no notification or modified flag results from it.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.ContactName
                If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then
                    RaisePropertyChanged("ContactName")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ContactName", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ContactName", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactName")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SubListItem Then
                    ' In SubListItem mode an empty or Nothing contact name hides the field; a
                    ' single space counts as text and keeps it visible.
                    If Me.ContactName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("ContactName")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("ContactName_ToolTip", "Enter Contact Name")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "FullDsc"
    ''' <summary>
    ''' Long text field, declared with a 4000-character limit on its attribute; the getter and
    ''' setter pass strings through unchanged.
    ''' </summary>
    <VSEditor("tblGroup", "FullDsc", MaxLength:=4000)>
    Public Property FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FullDsc
            Else
                Return CType(Nothing, String)
            End If

        End Get
        Set(value As String)
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.FullDsc
                If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") Then
                    RaisePropertyChanged("FullDsc")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("FullDsc", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("FullDsc", Dsc) = False Then
                ' The localized fallback key is the field name, but its English default reads just
                ' "Full", which differs from the property name.
                Return XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("FullDsc")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SubListItem Then
                    If Me.FullDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property FullDsc_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("FullDsc")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("FullDsc_ToolTip", "Enter Full")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "GroupDsc"
    ''' <summary>
    ''' Text field declared with a 100-character limit on its attribute; the setter follows the same
    ''' Nothing-ignoring flow as the other text fields.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public Property GroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GroupDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupDsc
            Else
                Return CType(Nothing, String)
            End If

        End Get
        Set(value As String)
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.GroupDsc
                If ChangePropertyValue(ItemModel.GroupDsc, value, "GroupDsc") Then
                    RaisePropertyChanged("GroupDsc")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("GroupDsc", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupDsc_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("GroupDsc", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property GroupDsc_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("GroupDsc")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SubListItem Then
                    ' Sub-list rows hide GroupDsc only when it compares equal to "", which covers
                    ' Nothing too; other view modes always show it.
                    If Me.GroupDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property GroupDsc_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("GroupDsc")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("GroupDsc_ToolTip", "Enter Group")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "GroupID"
    ''' <summary>
    ''' Non-nullable Guid, so unlike ActivityLevel it can never be Nothing and has no _IsChecked
    ''' companion.
    ''' </summary>
    <VSEditor("tblGroup", "GroupID")>
    Public Property GroupID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupID
            Else
                ' Without a model the getter returns the default Guid rather than Nothing, so
                ' callers cannot tell a missing model from that value by reading this property
                ' alone.
                Return CType(Nothing, System.Guid)
            End If

        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid = ItemModel.GroupID
                If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then
                    RaisePropertyChanged("GroupID")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("GroupID", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("GroupID", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("GroupID")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                ' The Case Else-only Select means Notspecified always shows GroupID, whatever the
                ' view mode or value.
                Select Case Me.ViewMode
                    Case Else
                        Return True
                End Select
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property GroupID_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("GroupID")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("GroupID_ToolTip", "Enter Group ID")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "MinimumRequirements"
    ''' <summary>
    ''' Long text field sharing the Audience and FullDsc pattern: a 4000 limit on its attribute,
    ''' Nothing assignments ignored, and sub-list hiding when empty.
    ''' </summary>
    <VSEditor("tblGroup", "MinimumRequirements", MaxLength:=4000)>
    Public Property MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MinimumRequirements
            Else
                Return CType(Nothing, String)
            End If

        End Get
        Set(value As String)
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.MinimumRequirements
                If ChangePropertyValue(ItemModel.MinimumRequirements, value, "MinimumRequirements") Then
                    RaisePropertyChanged("MinimumRequirements")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("MinimumRequirements", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("MinimumRequirements", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("MinimumRequirements")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SubListItem Then
                    ' Equality with "" is true for both an empty string and Nothing, so either
                    ' hides the requirements in SubListItem rows.
                    If Me.MinimumRequirements = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property MinimumRequirements_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("MinimumRequirements")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("MinimumRequirements_ToolTip", "Enter Minimum Requirements")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#Region "ServiceType"
    ''' <summary>
    ''' Non-nullable Guid like GroupID: the design-mode value comes from parsing a literal, and the
    ''' no-model value is the Guid default.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public Property ServiceType As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            Else
                ' CType(Nothing, System.Guid) yields the Guid default value, not a null reference,
                ' because Guid is a value type.
                Return CType(Nothing, System.Guid)
            End If

        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid = ItemModel.ServiceType
                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ServiceType", OldValue:=OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ServiceType", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Check Visibility Level One (Developer)
            Dim CheckLevelOne As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType")
            If CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                Return False
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                Return True
            ElseIf CheckLevelOne = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                ' As with the other always-valued fields, Notspecified shows ServiceType in every
                ' view mode.
                Select Case Me.ViewMode
                    Case Else
                        Return True
                End Select
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("ServiceType")
            If Dsc = "" Then
                Return XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#End Region

#Region "RootViewModel"
    ''' <summary>
    ''' Items do not keep their own root; they ask their collection, so moving an item to another
    ''' collection would change its root along with it.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' ParentCollection is Nothing when the constructor skipped wiring in design mode, so
            ' the root is Nothing there too.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property
#End Region

#Region "ViewModel Creation"

    ''' <summary>
    ''' Attach decides two things: whether the item joins the collection's VmList, and whether its
    ''' setters later flag the collection as modified. A detached item still knows its collection,
    ''' so RootViewModel resolves for it.
    ''' </summary>
    Public Sub New(ParentCollection As Group_SelectOnLineAvailabilityViewModelCollection, Attach As Boolean)
        ' In design mode no parent is assigned and Attached keeps its default, so ParentCollection
        ' and RootViewModel both read Nothing for designer instances.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Adding happens after ParentListCollection is assigned, because Me.ParentCollection
            ' reads that base property to locate VmList.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' The item type text is assigned before InitialiseViewModel runs, so that call can already
        ' see it; design mode sets it as well.
        Me.ItemTypeDsc = "Group_SelectOnLineAvailabilitys" ' eg: Organisations
        ' Runs last, after parent, attach state and item type are in place, and in design mode
        ' too, so base initialisation always happens exactly once per construction.
        Me.InitialiseViewModel()
    End Sub

#End Region

End Class
