' Wraps one ZendevioGroupMember_SelectByZendevioIDModel row as a bindable list item: each data
' property reads and writes a field of ItemModel, and the companion _Label, _Visible, _ToolTip,
' _Formatted and _IsChecked properties derive display text and state from that field. Every data
' setter follows the same order: capture the old value, pass the new one through
' ChangePropertyValue, raise notifications, mark the model, mark the parent collection when
' attached, set this item's Modified flag, then report through PropertyModified. The item's state
' lives in two base-class slots, ItemModelBase and ParentListCollection, which ItemModel and
' ParentCollection expose as typed values. User hooks such as UserGetLabelDsc and
' UserCodeCheckVisibility get the first say before any built-in default. In design mode the
' getters return placeholders, so no model is needed.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

Partial Public Class ZendevioGroupMember_SelectByZendevioIDViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing when no collection was linked, as
    ''' in design mode. CType throws InvalidCastException if the base slot holds another collection
    ''' type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As ZendevioGroupMember_SelectByZendevioIDViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, ZendevioGroupMember_SelectByZendevioIDViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base ItemModel and stores into ItemModelBase, so both names refer to the same
    ''' object. Reading it throws if ItemModelBase holds a model of another type.
    ''' </summary>
    Public Overloads Property ItemModel As ZendevioGroupMember_SelectByZendevioIDModel
        Get
            Return CType(ItemModelBase, ZendevioGroupMember_SelectByZendevioIDModel)
        End Get
        Set(value As ZendevioGroupMember_SelectByZendevioIDModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Properties"
    ''' <summary>
    ''' The attribute pairs the property with table tblZendevioGroup, column GroupDescription and
    ''' MaxLength 4000. The getter returns Nothing when no model is attached.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "GroupDescription", MaxLength:=4000)> Public Property GroupDescription As String
        Get
            ' Design mode gets a fixed placeholder string, so the designer can show a value
            ' without a model.
            If Bootstrapper.IsDesignMode Then
                Return "(GroupDescription Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.GroupDescription
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is ignored, so this property can never clear the description to
            ' Nothing. An empty string still passes through.
            If Value Is Nothing Then Exit Property
            ' With no model the assignment is a silent no-op, and nothing is raised or marked
            ' modified.
            If ItemModel Is Nothing Then Exit Property

            ' The old value must be read before ChangePropertyValue runs, because PropertyModified
            ' receives it after the field has been overwritten.
            Dim lOldValue As String = ItemModel.GroupDescription
            ' The new value reaches the model only through ChangePropertyValue. Its Boolean result
            ' gates only the change notification.
            If ChangePropertyValue(ItemModel.GroupDescription, Value, "GroupDescription") Then RaisePropertyChanged("GroupDescription")
            ' This line and the three after it run whether or not ChangePropertyValue reported a
            ' change.
            ItemModel.MarkAsModified()
            ' Only attached items flag their collection. ParentCollection is linked in the
            ' constructor together with Attached, outside design mode.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Passes the property name and the pre-change value to the base class.
            PropertyModified("GroupDescription", lOldValue)
        End Set
    End Property

    Public ReadOnly Property GroupDescription_Label As String
        Get
            Dim lRetString As String = ""
            ' UserGetLabelDsc fills lRetString through its argument and returns True when user
            ' code supplies the label. Otherwise the language lookup is used, with the English
            ' text as its fallback.
            If UserGetLabelDsc("GroupDescription", lRetString) = False Then
                Return ZendevioLanguage.GetLanguageString("GroupDescription", "Group Description")
            Else
                Return lRetString
            End If
        End Get
    End Property

    Public ReadOnly Property GroupDescription_Visible As Boolean
        Get
            ' HideAnyway and ShowAnyway settle visibility outright. Decide shows the field in
            ' every mode except ViewForAmend, where an empty value hides it.
            Select Case UserCodeCheckVisibility("GroupDescription")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAnyway
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAnyway
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Decide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForAmend Then
                        ' VB string equality treats Nothing as "", so a missing description also
                        ' counts as empty here and hides the field.
                        If GroupDescription = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility value outside the three handled cases hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupDescription_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("GroupDescription")
            ' The check also catches Nothing, because VB's "=" on strings equates Nothing with "".
            ' The result is then the generic "Enter …" prompt.
            If lToolTip = "" Then lToolTip = "Enter GroupDescription"
            Return lToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as GroupDescription, but the attribute carries MaxLength 100.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "GroupName", MaxLength:=100)> Public Property GroupName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GroupName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.GroupName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' As with GroupDescription, Nothing is ignored here rather than written into the
            ' model.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim lOldValue As String = ItemModel.GroupName
            If ChangePropertyValue(ItemModel.GroupName, Value, "GroupName") Then RaisePropertyChanged("GroupName")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("GroupName", lOldValue)
        End Set
    End Property

    Public ReadOnly Property GroupName_Label As String
        Get
            Dim lRetString As String = ""
            ' The user hook takes priority, and the language string is only the fallback.
            If UserGetLabelDsc("GroupName", lRetString) = False Then
                Return ZendevioLanguage.GetLanguageString("GroupName", "Group Name")
            Else
                Return lRetString
            End If
        End Get
    End Property

    Public ReadOnly Property GroupName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupName")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAnyway
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAnyway
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Decide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForAmend Then
                        ' A group name that is Nothing or "" hides the field in ViewForAmend.
                        If GroupName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupName_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("GroupName")
            If lToolTip = "" Then lToolTip = "Enter GroupName"
            Return lToolTip
        End Get
    End Property

    ''' <summary>
    ''' Integer property: without a model it reads 0, and design mode returns 1.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "GroupType")> Public Property GroupType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.GroupType
                Else
                    Return 0
                End If
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Integer values cannot be Nothing, so only the model check guards this setter.
            If ItemModel Is Nothing Then Exit Property

            Dim lOldValue As Integer = ItemModel.GroupType
            If ChangePropertyValue(ItemModel.GroupType, Value, "GroupType") Then RaisePropertyChanged("GroupType")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("GroupType", lOldValue)
        End Set
    End Property

    Public ReadOnly Property GroupType_Label As String
        Get
            Dim lRetString As String = ""
            If UserGetLabelDsc("GroupType", lRetString) = False Then
                Return ZendevioLanguage.GetLanguageString("GroupType", "Group Type")
            Else
                Return lRetString
            End If
        End Get
    End Property

    Public ReadOnly Property GroupType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupType")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAnyway
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAnyway
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Decide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForAmend Then
                        ' For an Integer, Nothing means 0. A GroupType of 0 therefore hides the
                        ' field in ViewForAmend, and 1 shows it.
                        If GroupType = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupType_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("GroupType")
            If lToolTip = "" Then lToolTip = "Enter GroupType"
            Return lToolTip
        End Get
    End Property

    ''' <summary>
    ''' Works like GroupType, but the attribute maps it to the tblZendevioGroupMember table.
    ''' </summary>
    <VSEditor("tblZendevioGroupMember", "MemberRole")> Public Property MemberRole As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MemberRole
                Else
                    Return 0
                End If
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Without a model the new role is dropped silently.
            If ItemModel Is Nothing Then Exit Property

            Dim lOldValue As Integer = ItemModel.MemberRole
            If ChangePropertyValue(ItemModel.MemberRole, Value, "MemberRole") Then RaisePropertyChanged("MemberRole")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("MemberRole", lOldValue)
        End Set
    End Property

    Public ReadOnly Property MemberRole_Label As String
        Get
            Dim lRetString As String = ""
            If UserGetLabelDsc("MemberRole", lRetString) = False Then
                Return ZendevioLanguage.GetLanguageString("MemberRole", "Member Role")
            Else
                Return lRetString
            End If
        End Get
    End Property

    Public ReadOnly Property MemberRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MemberRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAnyway
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAnyway
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Decide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForAmend Then
                        ' Same rule as GroupType: a role of 0 equals Nothing and hides the field
                        ' when amending.
                        If MemberRole = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MemberRole_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("MemberRole")
            If lToolTip = "" Then lToolTip = "Enter MemberRole"
            Return lToolTip
        End Get
    End Property

    Public ReadOnly Property MembershipStarted_Formatted As String
        Get
            Dim lRetString As String = ""

            ' User code may supply the formatted text through lRetString. If it returns False and
            ' there is no date, the result stays "".
            If UserGetFormattedValue("MembershipStarted", lRetString) = False Then
                If MembershipStarted.HasValue Then
                    ' The pattern gives a two-digit day, the abbreviated month name in the current
                    ' UI culture, and a two-digit year, all joined by hyphens.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MembershipStarted)
                End If
            End If
            ' Reached when the user hook supplied the text or when no date exists. In the second
            ' case lRetString is still "".
            Return lRetString
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. Without a model it reads Nothing, and the _IsChecked and _Visible properties
    ''' derive from its HasValue.
    ''' </summary>
    <VSEditor("tblZendevioGroupMember", "MembershipStarted")> Public Property MembershipStarted As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.MembershipStarted.HasValue Then
                        Return ItemModel.MembershipStarted
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If ItemModel Is Nothing Then Exit Property

            Dim lOldValue As Nullable(Of Date) = ItemModel.MembershipStarted
            ' Besides the value itself, _Formatted and _Visible depend on the date, so their
            ' bindings are refreshed too, but only when ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.MembershipStarted, Value, "MembershipStarted") Then
                RaisePropertyChanged("MembershipStarted")
                RaisePropertyChanged("MembershipStarted_Formatted")
                RaisePropertyChanged("MembershipStarted_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("MembershipStarted", lOldValue)
        End Set
    End Property

    Public ReadOnly Property MembershipStarted_Label As String
        Get
            Dim lRetString As String = ""
            If UserGetLabelDsc("MembershipStarted", lRetString) = False Then
                Return ZendevioLanguage.GetLanguageString("MembershipStarted", "Membership Started")
            Else
                Return lRetString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lets a checkbox switch the date on or off. Reading it is simply MembershipStarted.HasValue.
    ''' </summary>
    Public Property MembershipStarted_IsChecked As Boolean
        Get
            If MembershipStarted.HasValue Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Records whether a date existed before the switch, for PropertyModified.
            Dim lOldValue As Boolean = MembershipStarted.HasValue

            ' Unchecking clears the date through the MembershipStarted setter, so the model and
            ' parent marking happen there.
            If Value = False Then
                Dim lDateField As Nullable(Of Date) = Nothing
                Me.MembershipStarted = lDateField
            Else
                ' Checking always writes today's date with the time stripped, replacing any date
                ' already stored.
                Me.MembershipStarted = Date.Now.Date
            End If

            ' Raised on every set, even when the date setter saw no change.
            RaisePropertyChanged("MembershipStarted_IsChecked")
            RaisePropertyChanged("MembershipStarted_Visible")
            PropertyModified("MembershipStarted_IsChecked", lOldValue)
        End Set
    End Property

    Public ReadOnly Property MembershipStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MembershipStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAnyway
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAnyway
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Decide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForAmend Then
                        ' In ViewForAmend, a missing membership date hides the field.
                        If MembershipStarted.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MembershipStarted_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("MembershipStarted")
            If lToolTip = "" Then lToolTip = "Enter MembershipStarted"
            Return lToolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable group id. Its setter also refreshes _Visible, which depends on HasValue.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "ParentZendevioGroup")> Public Property ParentZendevioGroup As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ParentZendevioGroup.HasValue Then
                        Return ItemModel.ParentZendevioGroup
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Exit Property

            Dim lOldValue As Nullable(Of Guid) = ItemModel.ParentZendevioGroup
            ' Notifications fire only on a reported change, but the marking steps below run
            ' regardless.
            If ChangePropertyValue(ItemModel.ParentZendevioGroup, Value, "ParentZendevioGroup") Then
                RaisePropertyChanged("ParentZendevioGroup")
                RaisePropertyChanged("ParentZendevioGroup_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ParentZendevioGroup", lOldValue)
        End Set
    End Property

    Public ReadOnly Property ParentZendevioGroup_Label As String
        Get
            Dim lRetString As String = ""
            If UserGetLabelDsc("ParentZendevioGroup", lRetString) = False Then
                Return ZendevioLanguage.GetLanguageString("ParentZendevioGroup", "Parent Zendevio Group")
            Else
                Return lRetString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ParentZendevioGroup.HasValue. Only False changes the stored value, by
    ''' clearing it through the ParentZendevioGroup setter.
    ''' </summary>
    Public Property ParentZendevioGroup_IsChecked As Boolean
        Get
            If ParentZendevioGroup.HasValue Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Captured before the clear so PropertyModified gets the earlier checked state.
            Dim lOldValue As Boolean = ParentZendevioGroup.HasValue

            If Value = False Then
                Dim lGuid As Nullable(Of Guid) = Nothing
                Me.ParentZendevioGroup = lGuid
            Else
            End If

            RaisePropertyChanged("ParentZendevioGroup_IsChecked")
            RaisePropertyChanged("ParentZendevioGroup_Visible")
            PropertyModified("ParentZendevioGroup_IsChecked", lOldValue)
        End Set
    End Property

    Public ReadOnly Property ParentZendevioGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAnyway
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAnyway
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Decide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForAmend Then
                        If ParentZendevioGroup.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ParentZendevioGroup_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("ParentZendevioGroup")
            If lToolTip = "" Then lToolTip = "Enter ParentZendevioGroup"
            Return lToolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable count with an empty table name in its attribute. Design mode returns 1.
    ''' </summary>
    <VSEditor("", "RequestCount")> Public Property RequestCount As Nullable(Of Integer)
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.RequestCount.HasValue Then
                        Return ItemModel.RequestCount
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            If ItemModel Is Nothing Then Exit Property

            Dim lOldValue As Nullable(Of Integer) = ItemModel.RequestCount
            ' The Visible binding is refreshed alongside the value, because ViewForAmend hides a
            ' zero count.
            If ChangePropertyValue(ItemModel.RequestCount, Value, "RequestCount") Then
                RaisePropertyChanged("RequestCount")
                RaisePropertyChanged("RequestCount_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("RequestCount", lOldValue)
        End Set
    End Property

    Public ReadOnly Property RequestCount_Label As String
        Get
            Dim lRetString As String = ""
            If UserGetLabelDsc("RequestCount", lRetString) = False Then
                Return ZendevioLanguage.GetLanguageString("RequestCount", "Request Count")
            Else
                Return lRetString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reading it reports RequestCount.HasValue.
    ''' </summary>
    Public Property RequestCount_IsChecked As Boolean
        Get
            If RequestCount.HasValue Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            Dim lOldValue As Boolean = RequestCount.HasValue

            ' Only False changes the count, by clearing it through the RequestCount setter.
            If Value = False Then
                Dim lValue As Nullable(Of Integer) = Nothing
                Me.RequestCount = lValue
            End If

            RaisePropertyChanged("RequestCount_IsChecked")
            RaisePropertyChanged("RequestCount_Visible")
            PropertyModified("RequestCount_IsChecked", lOldValue)
        End Set
    End Property

    Public ReadOnly Property RequestCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAnyway
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAnyway
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Decide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForAmend Then
                        ' The field is hidden only when the count is exactly 0. For a missing
                        ' count the comparison yields Nothing, which If treats as False, so the
                        ' field is shown.
                        If RequestCount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestCount_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("RequestCount")
            If lToolTip = "" Then lToolTip = "Enter RequestCount"
            Return lToolTip
        End Get
    End Property

    ''' <summary>
    ''' ZendevioGroup and ZendevioGroupMember are non-nullable. Without a model they read as
    ''' Guid.Empty, which cannot be told apart from a stored empty id.
    ''' </summary>
    <VSEditor("tblZendevioGroup", "ZendevioGroup")> Public Property ZendevioGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ZendevioGroup
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid)
            ' As with the other setters, assignments without a model are dropped.
            If ItemModel Is Nothing Then Exit Property

            Dim lOldValue As Guid = ItemModel.ZendevioGroup
            If ChangePropertyValue(ItemModel.ZendevioGroup, Value, "ZendevioGroup") Then RaisePropertyChanged("ZendevioGroup")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ZendevioGroup", lOldValue)
        End Set
    End Property

    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim lRetString As String = ""
            If UserGetLabelDsc("ZendevioGroup", lRetString) = False Then
                Return ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
            Else
                Return lRetString
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAnyway
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAnyway
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Decide
                    ' Both branches return True, so Decide always shows the group id.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForAmend Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioGroup_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("ZendevioGroup")
            If lToolTip = "" Then lToolTip = "Enter ZendevioGroup"
            Return lToolTip
        End Get
    End Property

    <VSEditor("tblZendevioGroupMember", "ZendevioGroupMember")> Public Property ZendevioGroupMember As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ZendevioGroupMember
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid)
            ' Without a model the new member id is dropped and nothing is marked modified.
            If ItemModel Is Nothing Then Exit Property

            Dim lOldValue As Guid = ItemModel.ZendevioGroupMember
            If ChangePropertyValue(ItemModel.ZendevioGroupMember, Value, "ZendevioGroupMember") Then RaisePropertyChanged("ZendevioGroupMember")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ZendevioGroupMember", lOldValue)
        End Set
    End Property

    Public ReadOnly Property ZendevioGroupMember_Label As String
        Get
            Dim lRetString As String = ""
            If UserGetLabelDsc("ZendevioGroupMember", lRetString) = False Then
                Return ZendevioLanguage.GetLanguageString("ZendevioGroupMember", "Zendevio Group Member")
            Else
                Return lRetString
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioGroupMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroupMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAnyway
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAnyway
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Decide
                    ' As for ZendevioGroup, Decide always shows this id, whatever the view mode or
                    ' value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForAmend Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioGroupMember_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("ZendevioGroupMember")
            If lToolTip = "" Then lToolTip = "Enter ZendevioGroupMember"
            Return lToolTip
        End Get
    End Property

#End Region

#Region "Parent Property Pass-Thru"
    ''' <summary>
    ''' Passes the collection's ParentUpdateableViewModel through. It returns Nothing when no
    ''' collection is linked, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Like ParentUpdateableViewModel, it returns Nothing instead of throwing when the collection
    ''' is missing.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Attach decides whether this item joins the collection's VmList and flags the collection as
    ''' modified on later edits.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioGroupMember_SelectByZendevioIDViewModelCollection, Attach As Boolean)
        ' In design mode the collection and the Attach flag are ignored, so ParentCollection stays
        ' Nothing and Attached keeps its default.
        If Not Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection

            Me.Attached = Attach
            ' The item joins the list before InitialiseViewModel runs, so initialisation already
            ' sees it in VmList.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Runs in both modes and before initialisation, so InitialiseViewModel can read
        ' ItemTypeDsc.
        Me.ItemTypeDsc = "ZendevioGroupMember_SelectByZendevioIDs"

        ' Called last, once the collection link and Attached are set.
        InitialiseViewModel()
    End Sub


#Region "VS Design Mode Items Only"

    ''' <summary>
    ''' Builds a sample item for the designer: a fresh collection plus an empty model.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioGroupMember_SelectByZendevioIDViewModel_DesignMode As ZendevioGroupMember_SelectByZendevioIDViewModel
        Get
            ' Outside design mode this constructor call adds the item to the new collection's
            ' VmList. In design mode the collection is not linked at all.
            Dim lModel As New ZendevioGroupMember_SelectByZendevioIDViewModel(New ZendevioGroupMember_SelectByZendevioIDViewModelCollection, True)
            Dim lItem As New ZendevioGroupMember_SelectByZendevioIDModel
            ' Set through ItemModelBase directly, which leaves the item unmodified and raises no
            ' notifications.
            lModel.ItemModelBase = lItem

            Return lModel
        End Get
    End Property

#End Region
End Class
