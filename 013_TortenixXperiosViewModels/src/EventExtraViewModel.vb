' Exposes one event-extra record to a data-bound form. Each column property reads the loaded
' EventExtraModel first, then the matching column of a lookup row when no model is loaded. In its
' setter it writes the model, flags the item as modified (and the parent collection too when
' attached) and reports the change. Companion _Label, _ToolTip, _Visible and _Formatted properties
' let user-code hooks override text and visibility, otherwise falling back to language strings and
' view-mode rules. Ledger and VAT code lists come from the parent collection when one exists, else
' from this item's own LoadLookupsAsync. GetItemAsync fetches the record through EventExtraProxy,
' and SaveDataAsync writes it back between before and after hooks and then pushes a sync copy.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Partial Class EventExtraViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Attributes "

    ' Lookup Lists

    Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    ''' <summary>
    ''' Private lookup lists, used only when the item has no parent collection. When a parent
    ''' collection exists, LedgerCodeLK and VATCodeLK return the collection's shared lists instead,
    ''' so values stored in these fields are then ignored by those getters.
    ''' </summary>
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)


    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

#End Region

#Region " TableViewModel Constructors etc.. "

    Public ReadOnly Property ParentCollection() As EventExtraViewModelCollection
        Get
            ' Casts the base-class collection reference to the concrete collection type, passing
            ' Nothing through unchanged. Attached items depend on this being set, because every
            ' column setter writes ParentCollection.Modified when Attached is True.
            Return CType(ParentListCollection, EventExtraViewModelCollection)
        End Get
    End Property

    Public Property ItemModel() As EventExtraModel
        Get
            ' Typed view of ItemModelBase. Every column getter checks this first, and when it is
            ' Nothing all column setters exit before changing anything or raising notifications.
            Return CType(ItemModelBase, EventExtraModel)
        End Get
        Set(ByVal Value As EventExtraModel)
            ItemModelBase = Value
        End Set
    End Property

#End Region

#Region "Properties"

    <VSEditor("tblEventExtra", "Capacity")> Public Property Capacity() As Integer
        Get
            ' Read order shared by every column property below: design mode returns a fixed sample
            ' value without touching any model, then the loaded ItemModel is used, then the named
            ' column of the lookup row, and finally Nothing, which for an Integer yields 0.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Capacity
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    Return LKEventExtraViewModel.GetValue(Of Integer)("Capacity")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Integer)
            ' With no model loaded there is nothing to write, so the value is dropped silently and
            ' no change notification is raised.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue runs so that PropertyModified
            ' at the end of the setter receives the previous value rather than the new one.
            Dim oldValue = ItemModel.Capacity
            ' The change notification depends on ChangePropertyValue returning True. The modified
            ' flags on the following lines are set on every call that got past the ItemModel
            ' check, whether or not the value actually changed.
            If ChangePropertyValue(ItemModel.Capacity, Value, "Capacity") Then RaisePropertyChanged("Capacity")
            ItemModel.MarkAsModified()
            ' Only attached items propagate the flag to the collection. A detached item updates
            ' its own Modified flag alone.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Capacity", oldValue)
        End Set
    End Property

    Public ReadOnly Property Capacity_Label() As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result by reference when a user hook supplies a label. Only
            ' when it returns False is the language string looked up, with the key first and the
            ' English default second.
            If UserGetLabelDsc("Capacity", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Capacity_Visible() As Boolean
        Get
            ' Visibility pattern used throughout: a user hook can force Hide or Show. When it
            ' returns Notspecified, View mode hides a field whose value is zero or empty, while
            ' other modes always show it. For example, a Capacity of 0 is hidden in View mode but
            ' shown while editing.
            Select Case UserCodeCheckVisibility("Capacity")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        If Capacity = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only if the hook returns a value outside the three handled cases.
            Return False
        End Get
    End Property

    Public ReadOnly Property Capacity_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("Capacity")
            ' A user-defined tooltip wins whenever it is non-empty. Otherwise the language string
            ' supplies a default "Enter ..." prompt.
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("Capacity_ToolTip", "Enter Capacity")
            Return resp
        End Get
    End Property

    <VSEditor("tblEventExtra", "EventExtra")> Public Property EventExtra() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventExtra
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    ' With no model loaded, the key comes from the lookup row's ID column rather
                    ' than a column named EventExtra. GetItemAsync without an explicit ID uses
                    ' this value to fetch the full record for such a row.
                    Return LKEventExtraViewModel.GetValue(Of Guid)("ID")
                Else
                    ' Nothing converts to the default value of Guid here.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.EventExtra
            If ChangePropertyValue(ItemModel.EventExtra, Value, "EventExtra") Then RaisePropertyChanged("EventExtra")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("EventExtra", oldValue)
        End Set
    End Property

    Public ReadOnly Property EventExtra_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("EventExtra", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("EventExtra", "Event Extra")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' EventExtra is shown whether or not it has a value, since both branches under
                    ' Notspecified return True.
                    If ViewMode = FormViewModes.View Then
                        Return True
                    Else
                        Return True ' Default to True if you want it to show up by default when there is no user code
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventExtra_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("EventExtra")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("EventExtra_ToolTip", "Enter Event Extra")
            Return resp
        End Get
    End Property

    <VSEditor("tblEventExtra", "EventExtraDsc", MaxLength:=50)> Public Property EventExtraDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EventExtraDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventExtraDsc
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    Return LKEventExtraViewModel.GetValue(Of String)("EventExtraDsc")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is dropped before the model is touched, so clearing the description
            ' has to be done with an empty string rather than Nothing. The same guard applies to
            ' EventExtraInfo and EventExtraTags.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.EventExtraDsc
            If ChangePropertyValue(ItemModel.EventExtraDsc, Value, "EventExtraDsc") Then RaisePropertyChanged("EventExtraDsc")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("EventExtraDsc", oldValue)
        End Set
    End Property

    Public ReadOnly Property EventExtraDsc_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("EventExtraDsc", Result) = False Then
                ' Uses the same default text as EventExtra_Label but its own language key, so the
                ' two labels can be translated separately.
                Result = XperiosLanguage.GetLanguageString("EventExtraDsc", "Event Extra")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EventExtraDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtraDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' VB's string = operator treats Nothing and an empty string as equal, so a
                        ' description that is Nothing is also hidden in View mode.
                        If EventExtraDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventExtraDsc_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("EventExtraDsc")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("EventExtraDsc_ToolTip", "Enter Event Extra")
            Return resp
        End Get
    End Property

    Public ReadOnly Property EventExtraFee_Formatted() As String
        Get
            Dim Result As String = ""
            ' A user hook can supply the formatted text through Result. When it returns False, the
            ' early Return below bypasses the final Return Result.
            If UserGetFormattedValue("EventExtraFee", Result) = False Then
                ' The {0:c} format renders the fee as currency in the current culture; for
                ' example, 12.5 becomes $12.50 under en-US. Bindings stay current because the fee
                ' setter also raises a change for this property.
                Return String.Format("{0:c}", EventExtraFee)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblEventExtra", "EventExtraFee")> Public Property EventExtraFee() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventExtraFee
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    Return LKEventExtraViewModel.GetValue(Of Decimal)("EventExtraFee")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.EventExtraFee
            ' The colon chains both calls under the single-line If, so EventExtraFee_Formatted is
            ' refreshed only when the fee actually changed.
            If ChangePropertyValue(ItemModel.EventExtraFee, Value, "EventExtraFee") Then RaisePropertyChanged("EventExtraFee") : RaisePropertyChanged("EventExtraFee_Formatted")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("EventExtraFee", oldValue)
        End Set
    End Property

    Public ReadOnly Property EventExtraFee_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("EventExtraFee", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("EventExtraFee", "Event Extra Fee")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EventExtraFee_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtraFee")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' A zero fee hides the field in View mode, the same way a zero Capacity or
                        ' Position does.
                        If EventExtraFee = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventExtraFee_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("EventExtraFee")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("EventExtraFee_ToolTip", "Enter Event Extra Fee")
            Return resp
        End Get
    End Property

    <VSEditor("tblEventExtra", "EventExtraInfo", MaxLength:=1000)> Public Property EventExtraInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EventExtraInfo Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventExtraInfo
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    ' The Info and Tags columns follow the same fallback as the description: the
                    ' lookup row is read by column name, and Nothing is returned when neither
                    ' source exists.
                    Return LKEventExtraViewModel.GetValue(Of String)("EventExtraInfo")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.EventExtraInfo
            If ChangePropertyValue(ItemModel.EventExtraInfo, Value, "EventExtraInfo") Then RaisePropertyChanged("EventExtraInfo")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("EventExtraInfo", oldValue)
        End Set
    End Property

    Public ReadOnly Property EventExtraInfo_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("EventExtraInfo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("EventExtraInfo", "Event Extra Info")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EventExtraInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtraInfo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' Empty or Nothing info text is hidden in View mode under the same string
                        ' comparison rule as EventExtraDsc.
                        If EventExtraInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventExtraInfo_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("EventExtraInfo")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("EventExtraInfo_ToolTip", "Enter Event Extra Info")
            Return resp
        End Get
    End Property

    <VSEditor("tblEventExtra", "EventExtraTags", MaxLength:=256)> Public Property EventExtraTags() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EventExtraTags Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventExtraTags
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    Return LKEventExtraViewModel.GetValue(Of String)("EventExtraTags")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.EventExtraTags
            If ChangePropertyValue(ItemModel.EventExtraTags, Value, "EventExtraTags") Then RaisePropertyChanged("EventExtraTags")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("EventExtraTags", oldValue)
        End Set
    End Property

    Public ReadOnly Property EventExtraTags_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("EventExtraTags", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("EventExtraTags", "Event Extra Tags")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EventExtraTags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtraTags")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' Tags are hidden in View mode when empty, and shown in every other mode
                        ' regardless of content.
                        If EventExtraTags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventExtraTags_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("EventExtraTags")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("EventExtraTags_ToolTip", "Enter Event Extra Tags")
            Return resp
        End Get
    End Property

    <VSEditor("tblEventExtra", "EventID")> Public Property EventID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventID
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    ' The lookup fallback reads the EventID column of the lookup row, so a row
                    ' built only from lookup data still returns this value.
                    Return LKEventExtraViewModel.GetValue(Of Guid)("EventID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.EventID
            ' The second call also raises EventID_EventIDLK, so bindings to that property re-read
            ' it after the ID changes, but only when the value really changed.
            If ChangePropertyValue(ItemModel.EventID, Value, "EventID") Then RaisePropertyChanged("EventID") : RaisePropertyChanged("EventID_EventIDLK")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("EventID", oldValue)
        End Set
    End Property

    Public ReadOnly Property EventID_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("EventID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EventID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Like EventExtra and LedgerCode, EventID has no View-mode emptiness check and
                    ' is shown unless a hook hides it.
                    If ViewMode = FormViewModes.View Then
                        Return True
                    Else
                        Return True ' Default to True if you want it to show up by default when there is no user code
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventID_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("EventID")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("EventID_ToolTip", "Enter Event ID")
            Return resp
        End Get
    End Property

    <VSEditor("tblEventExtra", "LedgerCode")> Public Property LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.LedgerCode
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    Return LKEventExtraViewModel.GetValue(Of Guid)("LedgerCode")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.LedgerCode
            ' Raising LedgerCode_LedgerCodeLK makes bindings re-read the selected ledger entry.
            ' The LedgerCode_LedgerCodeDsc text is refreshed separately by the PropertyModified
            ' override, which this setter calls last.
            If ChangePropertyValue(ItemModel.LedgerCode, Value, "LedgerCode") Then RaisePropertyChanged("LedgerCode") : RaisePropertyChanged("LedgerCode_LedgerCodeLK")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LedgerCode", oldValue)
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LedgerCode", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        Return True
                    Else
                        Return True ' Default to True if you want it to show up by default when there is no user code
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("LedgerCode")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            Return resp
        End Get
    End Property

    <VSEditor("tblEventExtra", "Position")> Public Property Position() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Position
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    Return LKEventExtraViewModel.GetValue(Of Integer)("Position")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.Position
            If ChangePropertyValue(ItemModel.Position, Value, "Position") Then RaisePropertyChanged("Position")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Position", oldValue)
        End Set
    End Property

    Public ReadOnly Property Position_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Position", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Position")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' Position 0 counts as empty in View mode and hides the field.
                        ' SelectionGroup below follows the same rule.
                        If Position = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Position_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("Position")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("Position_ToolTip", "Enter Position")
            Return resp
        End Get
    End Property

    <VSEditor("tblEventExtra", "SelectionGroup")> Public Property SelectionGroup() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.SelectionGroup
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    Return LKEventExtraViewModel.GetValue(Of Integer)("SelectionGroup")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.SelectionGroup
            If ChangePropertyValue(ItemModel.SelectionGroup, Value, "SelectionGroup") Then RaisePropertyChanged("SelectionGroup")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SelectionGroup", oldValue)
        End Set
    End Property

    Public ReadOnly Property SelectionGroup_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SelectionGroup", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SelectionGroup", "Selection Group")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property SelectionGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SelectionGroup")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' A SelectionGroup of 0 hides the field in View mode, matching Capacity
                        ' and Position.
                        If SelectionGroup = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SelectionGroup_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("SelectionGroup")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("SelectionGroup_ToolTip", "Enter Selection Group")
            Return resp
        End Get
    End Property

    <VSEditor("tblEventExtra", "VATCode")> Public Property VATCode() As Guid?
        Get
            ' VATCode is nullable. Design mode returns a sample Guid, a model without a VAT code
            ' yields Nothing, and the lookup fallback reads the column as Guid?, so a missing
            ' value stays Nothing rather than becoming a default Guid.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.VATCode.HasValue Then
                    Return ItemModel.VATCode
                Else
                    Return Nothing
                End If
            Else
                If LKEventExtraViewModel IsNot Nothing Then
                    Return LKEventExtraViewModel.GetValue(Of Guid?)("VATCode")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.VATCode
            ' VATCode_Visible is raised here because its View-mode result depends on HasValue.
            ' VATCode_VATCodeLK is raised so bindings re-read the selected VAT entry.
            If ChangePropertyValue(ItemModel.VATCode, Value, "VATCode") Then RaisePropertyChanged("VATCode") : RaisePropertyChanged("VATCode_Visible") : RaisePropertyChanged("VATCode_VATCodeLK")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VATCode", oldValue)
        End Set
    End Property

    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VATCode", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return Result
        End Get
    End Property

    Public Property VATCode_IsChecked() As Boolean
        Get
            ' Checkbox view of the optional VAT code: it is checked exactly when VATCode has a
            ' value.
            Return VATCode.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Captures the previous checked state, not the code itself, so PropertyModified
            ' receives a Boolean old value.
            Dim oldValue = VATCode.HasValue
            If value Then
                ' Checking the box while the available list is empty shows a message and leaves
                ' VATCode unchanged, so the getter still reports False after the notifications
                ' below.
                If AvailableVATCodeLK.Count = 0 Then
                    DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                Else
                    ' Otherwise the first available VAT entry becomes the selection; with three
                    ' available entries, index 0 is chosen whatever code was set before.
                    VATCode_VATCodeLK = AvailableVATCodeLK(0)
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If

            Else
                ' Unchecking clears the code through the VATCode setter, which handles the model
                ' update, modified flags and its own notifications.
                VATCode = Nothing
            End If
            ' These notifications run in every branch, so a bound checkbox resyncs to the real
            ' state even when checking was refused.
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")
            PropertyModified("VATCode_IsChecked", oldValue)
        End Set
    End Property

    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' In View mode the field is hidden when no VAT code is set, and shown
                        ' otherwise.
                        If VATCode.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            Dim resp As String = UserDefinedToolTip("VATCode")
            If resp = "" Then resp = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return resp
        End Get
    End Property

    Public ReadOnly Property LKEventExtraViewModel() As LKEventExtraViewModel
        Get
            ' Typed cast of the base LKViewModel. All column getters use it as their fallback
            ' source when ItemModel is Nothing.
            Return CType(LKViewModel, LKEventExtraViewModel)
        End Get
    End Property

    ' Store Data Access to Parent ViewModel

    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' Walks up through the parent collection. An item without a collection has no root
            ' view model and returns Nothing.
            If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "Constructors and Initialisation"

    Public Sub New(ByVal ParentCollection As EventExtraViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' Parent links, models and flags are all assigned before the item adds itself to the
        ' collection and calls InitialiseViewModel, so initialisation sees a fully wired item.
        Me.ParentListCollection = ParentCollection
        ' The parent view model is taken from the collection, so an item created without a
        ' collection has no ParentViewModel.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Passing Attach as True requires a non-Nothing ParentCollection, because its VmList is
        ' used directly here. Attaching also makes every column setter mark the collection as
        ' modified.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "EventExtras"
        InitialiseViewModel()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Supplies an empty lookup view model with a fresh LKEventExtraModel and stores it in the
        ' base LKViewModel, which the LKEventExtraViewModel property casts back.
        Dim LKVM = New LKEventExtraViewModel
        LKVM.LKEventExtraModel = New LKEventExtraModel()
        MyBase.LKViewModel = LKVM
    End Sub

#End Region

#Region " Manage Lookup Properties "

#Region " LedgerCode "

    Public Property LedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            ' Items in a collection share the collection's list, so the ledger codes are fetched
            ' once per collection rather than once per row.
            If ParentCollection IsNot Nothing Then Return ParentCollection.LedgerCodeLK
            Return m_LedgerCodeLK
        End Get
        Set(ByVal Value As List(Of LKLedgerCodeViewModel))
            ' The setter writes only the private field and raises LedgerCode so bound pickers
            ' refresh. When a parent collection exists, the getter above ignores what was set
            ' here.
            If ChangePropertyValue(m_LedgerCodeLK, Value, "") Then RaisePropertyChanged("LedgerCode")
        End Set
    End Property

    Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            ' Resolution order: a non-Nothing result from GetAvailableLK is copied into a new
            ' list. Otherwise the full list passes through FilterLookup for the LedgerCode field.
            ' With no list at all the result is Nothing, which callers must handle.
            Dim Avail = GetAvailableLK(Of LKLedgerCodeViewModel)()
            If Avail IsNot Nothing Then Return Avail.ToList

            If LedgerCodeLK IsNot Nothing Then Return FilterLookup("LedgerCode", LedgerCodeLK)

            Return Nothing
        End Get
    End Property

#End Region

#Region " VATCode "

    Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            ' Same sharing rule as the ledger list: the parent collection's VAT list takes
            ' precedence over the private field.
            If ParentCollection IsNot Nothing Then Return ParentCollection.VATCodeLK
            Return m_VATCodeLK
        End Get
        Set(ByVal Value As List(Of LKVATCodeViewModel))
            ' Raising VATCode on a list change lets bound controls re-evaluate the current code
            ' against the new list.
            If ChangePropertyValue(m_VATCodeLK, Value, "") Then RaisePropertyChanged("VATCode")
        End Set
    End Property

    Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            ' Same three-step resolution as AvailableLedgerCodeLK, filtered for the VATCode field.
            ' VATCode_IsChecked uses index 0 of this list as its default choice.
            Dim Avail = GetAvailableLK(Of LKVATCodeViewModel)()
            If Avail IsNot Nothing Then Return Avail.ToList

            If VATCodeLK IsNot Nothing Then Return FilterLookup("VATCode", VATCodeLK)

            Return Nothing
        End Get
    End Property

#End Region


#Region " LedgerCode.LKLedgerCodeViewModel properties "

    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)> Public ReadOnly Property LedgerCode_LedgerCodeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"
            ' The null-conditional returns Nothing when no ledger entry is selected, which the
            ' View-mode check below treats as empty.
            Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' Empty or Nothing descriptions hide the field in View mode, because VB
                        ' string comparison treats them as equal.
                        If LedgerCode_LedgerCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)> Public ReadOnly Property LedgerCode_LedgerCodeRef() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"
            ' As with the description, a missing ledger entry yields Nothing, and the Ref field is
            ' then hidden in View mode.
            Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeRef", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        If LedgerCode_LedgerCodeRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLedgerCode", "LedgerCodeType")> Public ReadOnly Property LedgerCode_LedgerCodeType() As Integer
        Get
            ' Design mode returns 10, so the formatted property below shows Asset in the designer.
            If Bootstrapper.IsDesignMode Then Return 10
            ' If(..., 0) turns a missing ledger entry into 0, which
            ' LedgerCode_LedgerCodeType_Visible treats as empty.
            Return If(LedgerCode_LedgerCodeLK?.LedgerCodeType, 0)
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("LedgerCode_LedgerCodeType", Result) = False Then
                ' Only codes 10 and 60 have display text here. Any other value, including 0 when
                ' no entry is selected, formats as an empty string.
                Select Case LedgerCode_LedgerCodeType
                    Case = 10 : Return "Asset"
                    Case = 60 : Return "Income"
                End Select
                Return ""
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' For an Integer, = Nothing compares with 0, so the type is hidden in View
                        ' mode when no ledger entry is selected.
                        If LedgerCode_LedgerCodeType = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Visibility of the Asset option has no View-mode rule and is shown unless a
                    ' hook hides it. The Income option below behaves the same way.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LedgerCode_Archive", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The archive field is shown in every mode unless a hook hides it, since both
                    ' branches return True.
                    If ViewMode = FormViewModes.View Then
                        Return True
                    Else
                        Return True ' Default to True if you want it to show up by default when there is no user code
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " VATCode.LKVATCodeViewModel properties "

    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)> Public ReadOnly Property VATCode_VATCodeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeDsc Value)"
            ' Returns Nothing when no VAT entry is selected, and the description is then hidden in
            ' View mode.
            Return VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VATCode_VATCodeDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        If VATCode_VATCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblVATCode", "VATRate")> Public ReadOnly Property VATCode_VATRate() As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing VAT entry gives 0.0 through If, and VATCode_VATRate_Visible then hides the
            ' rate in View mode.
            Return If(VATCode_VATCodeLK?.VATRate, 0.0F)
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("VATCode_VATRate", Result) = False Then
                ' {0} uses the Single's default string form in the current culture, so 17.5 prints
                ' as 17.5 under en-US, with no percent sign or fixed decimals.
                Return String.Format("{0}", VATCode_VATRate)
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VATCode_VATRate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        ' = Nothing on a Single compares with 0.0, so a zero rate is hidden in
                        ' View mode even when a VAT entry is selected.
                        If VATCode_VATRate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VATCode_Archive", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        Return True
                    Else
                        Return True ' Default to True if you want it to show up by default when there is no user code
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)> Public ReadOnly Property VATCode_VATCodeRef() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeRef Value)"
            ' A missing VAT entry yields Nothing, which the View-mode check below treats as empty.
            Return VATCode_VATCodeLK?.VATCodeRef
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VATCode_VATCodeRef", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.View Then
                        If VATCode_VATCodeRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " Membervariables for Groups "

    Public ReadOnly Property Info_Label() As String
        Get
            ' Group captions for form sections are plain language lookups with no user override
            ' hook, unlike the per-field labels.
            Return XperiosLanguage.GetLanguageString("Info_ColLabel", "Info")
        End Get
    End Property

    Public ReadOnly Property Tags_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    Public ReadOnly Property Financial_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Financial_Label", "Financial")
        End Get
    End Property

    Public ReadOnly Property Group_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Group_Label", "Group")
        End Get
    End Property

#End Region

#End Region


#Region "Additional Properties"


#Region "Additional Functions, Subs"

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base handling runs first. The two lookup description properties are then re-raised
        ' after every property change, so bound description text re-reads the selected entries
        ' after, for example, a new LedgerCode or VATCode.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        RaisePropertyChanged("VATCode_VATCodeDsc") ' Raise VATCode
        RaisePropertyChanged("LedgerCode_LedgerCodeDsc") ' Raise LedgerCode
    End Sub

#End Region


#End Region

#Region " Data Access "

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Fetches only when no model is loaded, so an item built from a lookup row loads its full
        ' record here using the ID from that row. With a model already present, an empty
        ' ServerReplyContext is returned without calling the server.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses EventExtra as the key, which comes from the model when loaded and otherwise from
        ' the lookup row's ID column.
        Return Await GetItemAsync(EventExtra, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check so that later steps of the load can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports False, the fetch is skipped and an empty reply is
        ' returned.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
        ' Standalone items load their own lookup lists, while items in a collection rely on the
        ' collection's shared lists. The result, always True, is kept in LookupsLoaded.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        Dim Reply As ServerModelReplyContext(Of EventExtraModel) = Await New EventExtraProxy(UseMaster, False).GetEventExtraModelAsync(ID)
        If Reply.Success Then
            ' A successful call with no model is turned into a failure carrying a not-found
            ' message that includes the ID. Callers can therefore treat Success as meaning
            ' ItemModel was set.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("EventExtra with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext()
            End If
            ' The model is assigned before linked tables and the after-hook run, so both see the
            ' new record.
            ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared last so that flags set while assigning and post-processing the freshly
            ' loaded record do not leave it looking edited.
            Modified = False
        End If
        Return Reply.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Completes immediately with an empty reply, as does LoadLinkedTablesAsync below, so no
        ' linked tables are fetched for this record.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each step runs only if the previous one succeeded, and the first failing reply is
        ' returned. On any failure Modified stays as it was, so the edits are still treated as
        ' unsaved.
        Dim Result As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If Result.Success Then
            ' The same proxy instance performs the update and is then passed on for the sync step.
            Dim Proxy As New EventExtraProxy(UseMaster, False)
            Result = Await Proxy.UpdateEventExtraModelAsync(ItemModel)
            If Result.Success Then
                Result = Await AfterUpdateUserCodeAsync()
                If Result.Success Then
                    ' Modified is cleared before the sync update, and the outcome of the sync step
                    ' does not change the returned Result.
                    Modified = False
                    Await UpdateLKDataAsync(Proxy)
                End If
            End If
        End If
        Return Result
    End Function

    Public Async Function UpdateLKDataAsync(EventExtraProxy As EventExtraProxy) As Task
        ' The branch is chosen by the model's own added, modified or deleted state, not by the
        ' view model's Modified flag just cleared in SaveDataAsync. A model in none of these
        ' states sends nothing.
        If ItemModel.WasAddedOrModified() Then
            ' The sync copy is built from the view-model properties, which read ItemModel when it
            ' is loaded, so it carries the same eleven column values as the saved record.
            Dim SyncModel As New EventExtraModel With {
                .EventExtra = EventExtra,
                .EventExtraDsc = EventExtraDsc,
                .EventExtraInfo = EventExtraInfo,
                .EventID = EventID,
                .EventExtraTags = EventExtraTags,
                .EventExtraFee = EventExtraFee,
                .LedgerCode = LedgerCode,
                .VATCode = VATCode,
                .SelectionGroup = SelectionGroup,
                .Capacity = Capacity,
                .Position = Position
            }
            Await EventExtraProxy.UpdateEventExtraToSyncAsync(True, SyncModel)
        ElseIf ItemModel.WasDeleted() Then
            ' A deletion only needs the key, so just EventExtra is sent.
            Await EventExtraProxy.DeleteEventExtraToSyncAsync(True, EventExtra)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a second call arriving during the load
            ' does not start another fetch. That caller still reaches LoadLookupsCompletedAsync
            ' below.
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of the method continue off the caller's
            ' synchronization context. The list assignments and change notifications that follow
            ' may therefore run on a thread-pool thread.
            Dim LedgerCodeReply = Await New LedgerCodeProxy(UseMaster, False).LedgerCodeLookupAsync("").ConfigureAwait(False)
            Dim LedgerCodeList As New List(Of LKLedgerCodeViewModel)
            If LedgerCodeReply.Success Then
                For Each LedgerCodeModel In LedgerCodeReply.ModelList
                    LedgerCodeList.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = LedgerCodeModel})
                Next
                ' Goes through the LedgerCodeLK setter, which stores the list in the private field
                ' and raises LedgerCode.
                LedgerCodeLK = LedgerCodeList
            Else
                ' A failed lookup still assigns an empty list, so AvailableLedgerCodeLK filters an
                ' empty list instead of returning Nothing for a standalone item.
                LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
            End If
            ' AvailableLedgerCodeLK is computed rather than stored, so it needs its own
            ' notification after the list changes.
            RaisePropertyChanged("AvailableLedgerCodeLK")
            RaisePropertyChanged("LedgerCode_DisplayName")

            ' The VAT lookup starts only after the ledger lookup has finished, so the two requests
            ' run one after the other.
            Dim VATCodeReply = Await New VATCodeProxy(UseMaster, False).VATCodeLookupAsync("").ConfigureAwait(False)
            Dim VATCodeList As New List(Of LKVATCodeViewModel)
            If VATCodeReply.Success Then
                For Each VATCodeModel In VATCodeReply.ModelList
                    VATCodeList.Add(New LKVATCodeViewModel With {.LKVATCodeModel = VATCodeModel})
                Next
                VATCodeLK = VATCodeList
            Else
                ' As with ledger codes, failure leaves an empty VAT list. VATCode_IsChecked then
                ' reports that no VAT codes were found.
                VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            RaisePropertyChanged("AvailableVATCodeLK")
            RaisePropertyChanged("VATCode_DisplayName")
        End If
        ' Runs on every call, including when the lists were already loaded, and the method always
        ' returns True.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region


End Class
