' Exposes one group record held in a ZendevioGroupModel to data-bound views. Each field gets a
' value property that reads and writes the model, plus _Label, _Visible and _ToolTip companions
' that ask user hooks first and fall back to defaults. Every setter writes through
' ChangePropertyValue, then marks the model, this view model and, when attached, the parent
' collection as modified, and reports the old value to PropertyModified. The constructor wires the
' item into its parent collection, GetItemAsync loads the model through ZendevioGroupProxy, and
' SaveDataAsync writes it back between the before-update and after-update user hooks. In design
' mode the getters return fixed placeholder values instead of model data.
Imports Microsoft.VisualStudio
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

''' <summary>
''' View model for a single group item; it keeps no fields of its own and stores everything in the
''' base class's ItemModelBase, ParentListCollection and flags, which the constructor fills.
''' </summary>
Public Class ZendevioGroupViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Builds a new list of enum/display-string pairs on every read and sorts it by the display
    ''' string, so the order in a picker is alphabetical rather than by enum value.
    ''' </summary>
    Public ReadOnly Property GroupTypeEnums As IEnumerable(Of KeyValuePair(Of ZendevioGroupModel.GroupTypeEnum, String))
        Get
            ' CoreFunctions.GetEnumList supplies one pair per GroupTypeEnum member; only its
            ' result is used here.
            Dim llist As List(Of KeyValuePair(Of ZendevioGroupModel.GroupTypeEnum, String)) = CoreFunctions.GetEnumList(Of ZendevioGroupModel.GroupTypeEnum)()
            Return llist.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Bridges the enum-typed picker selection and the nullable Int32 GroupType column, so the
    ''' selection is always derived from GroupType rather than stored.
    ''' </summary>
    Public Property SelectedGroupType As KeyValuePair(Of ZendevioGroupModel.GroupTypeEnum, String)
        Get
            ' Finds the pair whose key, cast to Integer, equals GroupType. When GroupType is
            ' Nothing the comparison yields Nothing, the lambda reads it as False, and
            ' FirstOrDefault returns a default KeyValuePair.
            Return GroupTypeEnums.Where(Function(x) CInt(x.Key) = GroupType).FirstOrDefault
        End Get
        Set(ByVal value As KeyValuePair(Of ZendevioGroupModel.GroupTypeEnum, String))
            ' Stores the enum's integer value through the GroupType setter, so all of that
            ' setter's change tracking and notifications apply.
            GroupType = CInt(value.Key)
        End Set
    End Property

    ''' <summary>
    ''' Typed access to the base ParentListCollection; it is Nothing for a detached item built
    ''' without a collection.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ZendevioGroupViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Typed view of ItemModelBase; if the base holds a model of another type, reading this
    ''' property fails with an InvalidCastException, so the constructor's ItemModel must be a
    ''' ZendevioGroupModel or Nothing.
    ''' </summary>
    Public Shadows Property ItemModel As ZendevioGroupModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ZendevioGroupModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties the property to the GroupDescription column of tblZendevioGroup
    ''' with a 4000-character limit; the setter itself does not enforce the length.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "GroupDescription", MaxLength:=4000)>
    Public Property GroupDescription As String
        Get
            ' Design mode returns a placeholder so designers show text without a loaded model.
            If Bootstrapper.IsDesignMode Then Return "(GroupDescription Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.GroupDescription
            Return Nothing
        End Get

        Set(value As String)
            ' A Nothing value is ignored, so this setter cannot clear the description to Nothing;
            ' an empty string is still accepted.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.GroupDescription
            ' ChangePropertyValue writes the new value into the model and returns True only for a
            ' real change, so the change notification is raised only then.
            If ChangePropertyValue(ItemModel.GroupDescription, value, "GroupDescription") Then
                RaisePropertyChanged("GroupDescription")
            End If

            ' The marking below runs even when ChangePropertyValue returned False, so assigning
            ' the same value still flags the item as modified.
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only for attached items; a detached item tracks its
            ' own Modified flag alone.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified receives the value read before the write, so hooks see both the old
            ' value and, through the property, the new one.
            PropertyModified("GroupDescription", OldValue)

        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills lRet by reference and returns True when a user label exists; otherwise
    ''' the language table is asked for the GroupDescription key with "Group Description" as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property GroupDescription_Label As String
        Get
            Dim lRet As String = ""
            If Not UserGetLabelDsc("GroupDescription", lRet) Then lRet = ZendevioLanguage.GetLanguageString("GroupDescription", "Group Description")
            Return lRet

        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided by UserCodeCheckVisibility: Hidden and Visible are final, and UserCode
    ''' falls through to the rule below. Any other result returns False.
    ''' </summary>
    Public ReadOnly Property GroupDescription_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupDescription")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    ' In Normal view mode an empty field is hidden; in any other view mode it is
                    ' shown so it can be edited.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' VB string equality treats Nothing as "", so both a missing model and an
                        ' empty description hide the field.
                        If GroupDescription = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip wins; an empty or Nothing result falls back to the generic "Enter
    ''' ..." text.
    ''' </summary>
    Public ReadOnly Property GroupDescription_ToolTip As String
        Get
            Dim lRet As String
            lRet = UserDefinedToolTip("GroupDescription")
            If lRet = "" Then lRet = "Enter GroupDescription"
            Return lRet
        End Get
    End Property

    ''' <summary>
    ''' GroupFunction is a non-nullable Integer column, so this setter has no Nothing guard.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "GroupFunction")>
    Public Property GroupFunction As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.GroupFunction
            ' Returning Nothing from an Integer property yields 0, so without a model the value
            ' reads as 0.
            Return Nothing
        End Get

        Set(value As Integer)

            If ItemModel Is Nothing Then Return
            Dim OldValue As Integer = ItemModel.GroupFunction
            If ChangePropertyValue(ItemModel.GroupFunction, value, "GroupFunction") Then
                RaisePropertyChanged("GroupFunction")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("GroupFunction", OldValue)

        End Set
    End Property
    Public ReadOnly Property GroupFunction_Label As String
        Get
            Dim lRet As String = ""
            If Not UserGetLabelDsc("GroupFunction", lRet) Then lRet = ZendevioLanguage.GetLanguageString("GroupFunction", "Group Function")
            Return lRet

        End Get
    End Property
    ''' <summary>
    ''' Same visibility rule as GroupDescription, with 0 counting as empty.
    ''' </summary>
    Public ReadOnly Property GroupFunction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupFunction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Comparing an Integer to Nothing compares it to 0, so a GroupFunction of
                        ' 0 hides the field in Normal view mode.
                        If GroupFunction = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property GroupFunction_ToolTip As String
        Get
            Dim lRet As String
            lRet = UserDefinedToolTip("GroupFunction")
            If lRet = "" Then lRet = "Enter GroupFunction"
            Return lRet
        End Get
    End Property

    ''' <summary>
    ''' Bound to the GroupName column with a 100-character limit that the setter does not check.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "GroupName", MaxLength:=100)>
    Public Property GroupName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GroupName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.GroupName
            Return Nothing
        End Get

        Set(value As String)
            ' Nothing is ignored here as in the other string setters, so the name cannot be set to
            ' Nothing through the view model.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.GroupName
            If ChangePropertyValue(ItemModel.GroupName, value, "GroupName") Then
                RaisePropertyChanged("GroupName")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("GroupName", OldValue)

        End Set
    End Property
    Public ReadOnly Property GroupName_Label As String
        Get
            Dim lRet As String = ""
            If Not UserGetLabelDsc("GroupName", lRet) Then lRet = ZendevioLanguage.GetLanguageString("GroupName", "Group Name")
            Return lRet

        End Get
    End Property
    ''' <summary>
    ''' Hidden in Normal view mode when GroupName is Nothing or empty, otherwise shown.
    ''' </summary>
    Public ReadOnly Property GroupName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If GroupName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property GroupName_ToolTip As String
        Get
            Dim lRet As String
            lRet = UserDefinedToolTip("GroupName")
            If lRet = "" Then lRet = "Enter GroupName"
            Return lRet
        End Get
    End Property

    ''' <summary>
    ''' A display text for GroupType that a user hook may supply; otherwise the fixed mapping below
    ''' applies, e.g. GroupType 3 gives "Semi-Private Group".
    ''' </summary>
    Public ReadOnly Property GroupType_Formatted As String
        Get
            Dim lRet As String = ""
            ' When UserGetFormattedValue returns True, the text it wrote into lRet is used
            ' unchanged and the mapping is skipped.
            If Not UserGetFormattedValue("GroupType", lRet) Then
                Select Case GroupType
                    Case 1
                        lRet = "Private Group"
                    Case 2
                        lRet = "Public Group"
                    Case 3
                        lRet = "Semi-Private Group"
                    ' Nothing, 0 or any value outside 1 to 3 produces an empty string.
                    Case Else
                        lRet = ""
                End Select
            End If
            Return lRet
        End Get
    End Property


    ''' <summary>
    ''' Nullable so that a missing type can be represented; the getter passes the model's value
    ''' through.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "GroupType")>
    Public Property GroupType As Int32?
        Get
            ' Design mode reports type 1, which GroupType_Formatted shows as "Private Group".
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.GroupType
            Return Nothing
        End Get

        Set(value As Int32?)
            ' A Nothing value is ignored, so once set the type cannot be cleared through this
            ' setter.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As Int32? = ItemModel.GroupType

            ' value.Value is safe to read here because the Nothing case returned above.
            If ChangePropertyValue(ItemModel.GroupType, value.Value, "GroupType") Then
                RaisePropertyChanged("GroupType")
                ' GroupType_Formatted depends on GroupType, so its binding is refreshed together
                ' with it.
                RaisePropertyChanged("GroupType_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("GroupType", OldValue)

        End Set
    End Property
    Public ReadOnly Property GroupType_Label As String
        Get
            Dim lRet As String = ""
            If Not UserGetLabelDsc("GroupType", lRet) Then lRet = ZendevioLanguage.GetLanguageString("GroupType", "Group Type")
            Return lRet

        End Get
    End Property
    ''' <summary>
    ''' In Normal view mode a type of 0 hides the field.
    ''' </summary>
    Public ReadOnly Property GroupType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' For a Nothing GroupType, comparing with 0 yields Nothing, which If
                        ' treats as False, so a missing type still leaves the field visible.
                        If GroupType = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the private-group choice. Unlike the field rules, UserCode always
    ''' means visible, so only an explicit Hidden removes it.
    ''' </summary>
    Public ReadOnly Property GroupType_PrivateGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupType_PrivateGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Public-group option visibility. Hidden removes it, while Visible and UserCode both show it.
    ''' </summary>
    Public ReadOnly Property GroupType_PublicGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupType_PublicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Semi-private option visibility, following the same rule as the other two options.
    ''' </summary>
    Public ReadOnly Property GroupType_SemiPrivateGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupType_SemiPrivateGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property GroupType_ToolTip As String
        Get
            Dim lRet As String
            lRet = UserDefinedToolTip("GroupType")
            If lRet = "" Then lRet = "Enter GroupType"
            Return lRet
        End Get
    End Property

    ''' <summary>
    ''' Optional link to another group by its Guid; Nothing means the group has no parent.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "ParentZendevioGroup")>
    Public Property ParentZendevioGroup As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal so bindings have a value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Passes the model's nullable value through, so a missing parent stays Nothing
                ' rather than becoming a default Guid.
                If ItemModel.ParentZendevioGroup IsNot Nothing Then
                    Return ItemModel.ParentZendevioGroup
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Get

        Set(value As Guid?)
            ' Unlike the string setters, Nothing is accepted here because clearing the parent is a
            ' valid change; ParentZendevioGroup_IsChecked relies on this to uncheck.
            If ItemModel Is Nothing Then Return
            Dim OldValue As Guid? = ItemModel.ParentZendevioGroup

            If ChangePropertyValue(ItemModel.ParentZendevioGroup, value, "ParentZendevioGroup") Then
                RaisePropertyChanged("ParentZendevioGroup")
                ' Visibility depends on whether a parent is set, so bindings to
                ' ParentZendevioGroup_Visible must be refreshed with the value.
                RaisePropertyChanged("ParentZendevioGroup_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ParentZendevioGroup", OldValue)

        End Set
    End Property
    Public ReadOnly Property ParentZendevioGroup_Label As String
        Get
            Dim lRet As String = ""
            If Not UserGetLabelDsc("ParentZendevioGroup", lRet) Then lRet = ZendevioLanguage.GetLanguageString("ParentZendevioGroup", "Parent Zendevio Group")
            Return lRet

        End Get
    End Property
    ''' <summary>
    ''' Checkbox-style view of whether a parent is set, derived from ParentZendevioGroup rather than
    ''' stored.
    ''' </summary>
    Public Property ParentZendevioGroup_IsChecked As Boolean
        Get
            Return ParentZendevioGroup IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ParentZendevioGroup IsNot Nothing
            ' Unchecking clears the parent and checking keeps the one held; the old
            ' checked state is read first so PropertyModified receives the state before the change.
            If Value = False Then
                ParentZendevioGroup = Nothing
                RaisePropertyChanged("ParentZendevioGroup_IsChecked")
                RaisePropertyChanged("ParentZendevioGroup_Visible")
            Else
                RaisePropertyChanged("ParentZendevioGroup_IsChecked")
                RaisePropertyChanged("ParentZendevioGroup_Visible")
            End If
            PropertyModified("ParentZendevioGroup_IsChecked", OldValue)
        End Set

    End Property

    ''' <summary>
    ''' In Normal view mode the parent field is hidden when no parent is set; other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property ParentZendevioGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If ParentZendevioGroup Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ParentZendevioGroup_ToolTip As String
        Get
            Dim lRet As String
            lRet = UserDefinedToolTip("ParentZendevioGroup")
            If lRet = "" Then lRet = "Enter ParentZendevioGroup"
            Return lRet
        End Get
    End Property

    ''' <summary>
    ''' Holds the group's own key; the mask-only GetItemAsync overload reloads by this value.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "ZendevioGroup")>
    Public Property ZendevioGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ZendevioGroup
            ' Returning Nothing from a Guid property yields a default Guid when no model is
            ' loaded.
            Return Nothing
        End Get

        Set(value As Guid)

            If ItemModel Is Nothing Then Return
            Dim OldValue As Guid = ItemModel.ZendevioGroup
            If ChangePropertyValue(ItemModel.ZendevioGroup, value, "ZendevioGroup") Then
                RaisePropertyChanged("ZendevioGroup")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ZendevioGroup", OldValue)

        End Set
    End Property
    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim lRet As String = ""
            If Not UserGetLabelDsc("ZendevioGroup", lRet) Then lRet = ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
            Return lRet

        End Get
    End Property
    ''' <summary>
    ''' Under UserCode both branches return True, so the key field is hidden only by an explicit
    ''' Hidden result.
    ''' </summary>
    Public ReadOnly Property ZendevioGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ZendevioGroup_ToolTip As String
        Get
            Dim lRet As String
            lRet = UserDefinedToolTip("ZendevioGroup")
            If lRet = "" Then lRet = "Enter ZendevioGroup"
            Return lRet
        End Get
    End Property

    ''' <summary>
    ''' Bound to the WebSite column with a 512-character limit; the setter does not validate the
    ''' text.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "WebSite", MaxLength:=512)>
    Public Property WebSite As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSite Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.WebSite
            Return Nothing
        End Get

        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.WebSite
            If ChangePropertyValue(ItemModel.WebSite, value, "WebSite") Then
                RaisePropertyChanged("WebSite")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("WebSite", OldValue)

        End Set
    End Property
    Public ReadOnly Property WebSite_Label As String
        Get
            Dim lRet As String = ""
            If Not UserGetLabelDsc("WebSite", lRet) Then lRet = ZendevioLanguage.GetLanguageString("WebSite", "Web Site")
            Return lRet

        End Get
    End Property
    ''' <summary>
    ''' Hidden in Normal view mode when WebSite is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property WebSite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WebSite")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If WebSite = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property WebSite_ToolTip As String
        Get
            Dim lRet As String
            lRet = UserDefinedToolTip("WebSite")
            If lRet = "" Then lRet = "Enter WebSite"
            Return lRet
        End Get
    End Property

    ''' <summary>
    ''' Descriptive text for the web site, stored in its own 512-character column.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "WebSiteDsc", MaxLength:=512)>
    Public Property WebSiteDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.WebSiteDsc
            Return Nothing
        End Get

        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.WebSiteDsc

            If ChangePropertyValue(ItemModel.WebSiteDsc, value, "WebSiteDsc") Then
                RaisePropertyChanged("WebSiteDsc")
                ' WebSiteDsc_Visible depends on whether the text is empty, so its binding is
                ' refreshed with the value.
                RaisePropertyChanged("WebSiteDsc_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("WebSiteDsc", OldValue)

        End Set
    End Property
    Public ReadOnly Property WebSiteDsc_Label As String
        Get
            Dim lRet As String = ""
            ' The fallback label text is "Web Site", the same as the WebSite label, unless the
            ' language table or a user label gives another.
            If Not UserGetLabelDsc("WebSiteDsc", lRet) Then lRet = ZendevioLanguage.GetLanguageString("WebSiteDsc", "Web Site")
            Return lRet

        End Get
    End Property
    ''' <summary>
    ''' Hidden in Normal view mode when WebSiteDsc is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property WebSiteDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WebSiteDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If WebSiteDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property WebSiteDsc_ToolTip As String
        Get
            Dim lRet As String
            lRet = UserDefinedToolTip("WebSiteDsc")
            If lRet = "" Then lRet = "Enter WebSiteDsc"
            Return lRet
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the parent collection's updateable view model; a detached item without a
    ''' collection gets Nothing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property


    ''' <summary>
    ''' Forwards to the parent collection's container view model, or Nothing when there is no
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
#Region "Class ZendevioGroupViewModel"


    ''' <summary>
    ''' Stores the parent collection, model and options in the base class before anything else, so
    ''' InitialiseViewModel and DefineMenuToolBar run with them in place. Attach = True requires a
    ''' non-Nothing ParentCollection, because the item adds itself to the collection's VmList.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioGroupViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        ' ItemModel is taken as IBaseModel but read back through the typed ItemModel property, so
        ' it must be a ZendevioGroupModel or Nothing.
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' Attached also decides whether later setters mark the parent collection as modified.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            ' Registering here makes the collection's list and this item's Attached flag agree
            ' from construction onward.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel so initialisation can use it.
        ItemTypeDsc = "ZendevioGroups"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Every read builds a new attached view model inside a new empty collection and gives it an
    ''' empty ZendevioGroupModel, so designers get a usable instance without any server call.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioGroupViewModel_DesignMode As ZendevioGroupViewModel
        Get
            Dim lViewModel As New ZendevioGroupViewModel(New ZendevioGroupViewModelCollection, True, Nothing, Nothing, True)
            Dim lModel As New ZendevioGroupModel()
            lViewModel.ItemModelBase = lModel
            Return lViewModel
        End Get
    End Property

    Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        'Exit early if no update required
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' UpdateRequiredAsync can skip the whole load; the caller then gets a fresh
        ' ServerReplyContext and the current item stays as it was.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        'Ensure lookups are loaded
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()

        'Clear out current item
        BeforeGetItem()

        'Load data for Item passed by input parameter
        Dim lReply As ServerModelReplyContext(Of ZendevioGroupModel) = Await New ZendevioGroupProxy(UseMaster).GetZendevioGroupAsync(ID)
        ' The proxy can report success with no model when the ID does not exist; that case becomes
        ' a failure with a not-found error so callers do not receive an empty item.
        If lReply.Success = True AndAlso lReply.Model Is Nothing Then
            lReply.ResultInformation = ""
            lReply.Success = False
            lReply.ErrorContext = New ErrorContext($"ZendevioGroup with ID {ID} not found")
            Return lReply.ToServerReplyContext
        End If
        ' The model is replaced only on success, so a failed load leaves the current item
        ' untouched after BeforeGetItem.
        If lReply.Success Then
            'Assign Data Model to Current
            ItemModel = lReply.Model

            'Load Linked Tables
            Await LoadLinkedTablesAsync()

            'Do any post Load calculations
            Await AfterGetItemAsync()

            'Send out notifications
            RaisePropertyChanged("")
            ' Modified is cleared last, after the notifications, so the load itself is not counted
            ' as an edit.
            Modified = False
        End If
        Return lReply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Returns a new ServerReplyContext at once; the group has no child tables to fetch.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext) 'Nothing to return as no children
    End Function

    ''' <summary>
    ''' No child lists exist for a group, so this override only returns a new ServerReplyContext.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Override this method to load child lists

        Return Await Task.FromResult(New ServerReplyContext) 'Nothing to return as no children
    End Function

    ''' <summary>
    ''' Runs three steps in order, before-update hook, proxy update, after-update hook, each only if
    ''' the previous one succeeded. The reply of the first failing step is returned, and Modified is
    ''' cleared only when all three succeed.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim lReply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync
        If lReply.Success Then
            lReply = Await New ZendevioGroupProxy(UseMaster).UpdateZendevioGroupAsync(ItemModel)
        End If
        If lReply.Success Then
            lReply = Await Me.AfterUpdateUserCodeAsync
        End If
        If lReply.Success Then
            Modified = False
        End If
        Return lReply
    End Function

    ''' <summary>
    ''' A group has no lookup lists, so this only sets LookupsLoaded and reports success;
    ''' GetItemAsync calls it for items without a parent collection.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Loads only when no model is present; an item that already holds a model returns a new
    ''' ServerReplyContext without contacting the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Return New ServerReplyContext

        ' The literal 0 is an Integer, so overload resolution picks the mask-only GetItemAsync,
        ' which reloads by the current ZendevioGroup key.
        Return Await GetItemAsync(0)

    End Function

    ''' <summary>
    ''' Reloads the current item by its own ZendevioGroup key, passing the dependants mask through
    ''' to the Guid overload.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(ZendevioGroup, IncludeDependantsMask)
    End Function


#End Region
End Class
