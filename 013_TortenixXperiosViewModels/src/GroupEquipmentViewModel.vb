' Wraps one group-equipment record for data binding. Each editable field comes with label,
' visibility and tooltip companions, and read-only fields are taken from the linked group lookup.
' While ItemModel is loaded, getters read from it; before that they fall back to the
' LKGroupEquipmentViewModel lookup row, so a row can be shown before the full record arrives.
' Every setter writes into ItemModel, raises change notifications, and flags the model, the item
' and, when attached, the parent collection as modified. The GroupID_* properties read through
' GroupID_GroupLK. The selectable groups come from GroupLK, which prefers the parent collection's
' list over this item's own.
Imports Tortenix.Xperios.Core.ViewModel
Imports Tortenix.Xperios.Core

Partial Public Class GroupEquipmentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Converts the base class's ParentListCollection to this item's collection type. It is Nothing
    ''' for an item built without a collection. RootViewModel, GroupLK and each setter's attached
    ''' branch all read it, so a detached item can still be read and edited without touching a
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentCollection As GroupEquipmentViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase. It holds the model passed to the constructor or the one
    ''' GetItemAsync stores after a fetch. While it is Nothing, each field getter falls back to the
    ''' lookup row and each setter returns without doing anything.
    ''' </summary>
    Public Property ItemModel As Models.GroupEquipmentModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As Models.GroupEquipmentModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' A user-code format wins when UserGetFormattedValue returns True. Otherwise Cost is formatted
    ''' with the current culture's currency pattern, so 12.5 under an en-US culture becomes $12.50.
    ''' The Cost setter raises this property as well, so bound text refreshes with the number.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim sFormatedValue As String = ""
            If UserGetFormattedValue(NameOf(Cost), sFormatedValue) = False Then
                sFormatedValue = String.Format("{0:c}", Cost)
            End If
            Return sFormatedValue
        End Get
    End Property

    ''' <summary>
    ''' Reads in priority order: 1 at design time, then the loaded ItemModel, then the lookup row,
    ''' and finally Nothing, which for a Decimal is 0. NameOf(ItemModel.Cost) yields just "Cost", so
    ''' the lookup key is the plain column name.
    ''' </summary>
    <VSEditor("tblGroupEquipment", NameOf(Cost))>
    Public Property Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Cost
                Else
                    If Me.LKGroupEquipmentViewModel IsNot Nothing Then
                        Return Me.LKGroupEquipmentViewModel.GetValue(Of Decimal)(NameOf(ItemModel.Cost))
                    Else
                        Return nothing
                    End If
                End If
            End If
        End Get
        Set
            ' Edits need a loaded model. While only the lookup row is present the assignment is
            ' dropped, and no modified flag is raised.
            If Me.ItemModel Is Nothing Then
                Return
            End If

            ' Captured before the assignment so PropertyModified receives the old value, e.g. 10
            ' when Cost goes from 10 to 12.
            Dim PreviousValue As Decimal = Me.ItemModel.Cost
            ' Notifications fire only when ChangePropertyValue returns True. Cost_Formatted is
            ' raised alongside because its text is derived from Cost.
            If Me.ChangePropertyValue(ItemModel.Cost, Value) Then
                RaisePropertyChanged(NameOf(Cost))
                RaisePropertyChanged(NameOf(Cost_Formatted))
            End If

            ' The steps from here run whether or not ChangePropertyValue reported a change.
            ' Assigning the current value therefore still marks the model, the item and, when
            ' attached, the collection as modified.
            Me.ItemModel.MarkAsModified()
            ' Only an attached item is in the collection's VmList, so only an attached item flags
            ' the collection as modified.
            If Attached Then ParentCollection.Modified = True 

            Me.Modified = True
            Me.PropertyModified(NameOf(Cost), PreviousValue)
        End Set
    End Property

    ''' <summary>
    ''' Takes the user-code label when UserGetLabelDsc returns True. Otherwise it uses the language
    ''' string keyed "Cost", with "Cost" as the default text when no translation exists.
    ''' </summary>
    Public ReadOnly Property Cost_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(Cost), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The user-code verdict wins: Hide returns False and Show returns True. With no verdict,
    ''' ViewMode 0 hides a zero cost and any other ViewMode shows it. For example, Cost 0 in
    ''' ViewMode 0 gives False, while 4.99 gives True. Any other verdict falls through to False.
    ''' </summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        Dim checkValue As decimal = Cost
                        If checkValue = Decimal.Zero
                            Return false
                        Else
                            Return true
                        End If
                    Else
                        Return true
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-empty user-defined tooltip is used as is; an empty one is replaced by the language
    ''' string keyed "Cost_ToolTip". In Visual Basic a Nothing string also compares equal to "", so
    ''' a Nothing tooltip takes the default text too.
    ''' </summary>
    Public Readonly Property Cost_ToolTip As String
        Get
            Dim sTip as string = UserDefinedToolTip(NameOf(Cost))
            if sTip = "" then
                sTip = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            end if
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' The record's own key. Without a loaded model it is read from the lookup row's "ID" column
    ''' rather than a column of the same name. GetItemAsync() fetches by this value, which is how an
    ''' item holding only a lookup row loads its full record.
    ''' </summary>
    <VSEditor("tblGroupEquipment", NameOf(GroupEquipment))>
    Public Property GroupEquipment As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder, parsed from a constant so the designer has a Guid to
                ' show.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.GroupEquipment
                Else
                    If Me.LKGroupEquipmentViewModel IsNot Nothing Then
                        Return Me.LKGroupEquipmentViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return nothing
                    End If
                End If
            End If
        End Get
        Set
            If Me.ItemModel Is Nothing Then
                Return
            End If

            ' The old key is kept for PropertyModified. Unlike Cost, no derived text property is
            ' raised after a change.
            Dim PreviousValue As Guid = Me.ItemModel.GroupEquipment
            If Me.ChangePropertyValue(ItemModel.GroupEquipment, Value) Then
                RaisePropertyChanged(NameOf(GroupEquipment))
            End If

            Me.ItemModel.MarkAsModified()
            ' Same attached-only rule as Cost: a detached item changes only its own flags.
            If Attached Then ParentCollection.Modified = True 

            Me.Modified = True
            Me.PropertyModified(NameOf(GroupEquipment), PreviousValue)
        End Set
    End Property

    ''' <summary>
    ''' The default text "Group Equipment" is the same as GroupEquipmentDsc_Label's default. The two
    ''' labels differ only in their language keys and in the name passed to UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupEquipment), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("GroupEquipment", "Group Equipment")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' With no user verdict the key is shown in every ViewMode, unlike Cost_Visible, which hides
    ''' zero values in ViewMode 0.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupEquipment))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "GroupEquipment_ToolTip" language string only when user code supplies an
    ''' empty tooltip.
    ''' </summary>
    Public Readonly Property GroupEquipment_ToolTip As String
        Get
            Dim sTip as string = UserDefinedToolTip(NameOf(GroupEquipment))
            if sTip = "" then
                sTip = XperiosLanguage.GetLanguageString("GroupEquipment_ToolTip", "Enter Group Equipment")
            end if
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the tblGroupEquipment table, the column name and a 50-character
    ''' maximum for the editor. The getter's fallback chain matches Cost's and ends in Nothing for a
    ''' string.
    ''' </summary>
    <VSEditor("tblGroupEquipment", NameOf(GroupEquipmentDsc), MaxLength := 50)>
    Public Property GroupEquipmentDsc As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GroupEquipmentDsc Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.GroupEquipmentDsc
                Else
                    If Me.LKGroupEquipmentViewModel IsNot Nothing Then
                        Return Me.LKGroupEquipmentViewModel.GetValue(Of String)(NameOf(ItemModel.GroupEquipmentDsc))
                    Else
                        Return nothing
                    End If
                End If
            End If
        End Get
        Set
            ' A Nothing assignment is ignored before anything else. The description can be set to
            ' "" but not to Nothing through this setter, and the ignored assignment raises no
            ' modified flags.
            If Value Is Nothing Then
                Return
            End If

            If Me.ItemModel Is Nothing Then
                Return
            End If

            ' Old text captured for PropertyModified; it may itself be Nothing if the model was
            ' loaded that way.
            Dim PreviousValue As String = Me.ItemModel.GroupEquipmentDsc
            ' Only GroupEquipmentDsc is raised; its visibility depends on this value but is not
            ' raised here.
            If Me.ChangePropertyValue(ItemModel.GroupEquipmentDsc, Value) Then
                RaisePropertyChanged(NameOf(GroupEquipmentDsc))
            End If

            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True 

            Me.Modified = True
            Me.PropertyModified(NameOf(GroupEquipmentDsc), PreviousValue)
        End Set
    End Property

    ''' <summary>
    ''' Language key "GroupEquipmentDsc" with default text "Group Equipment".
    ''' </summary>
    Public ReadOnly Property GroupEquipmentDsc_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupEquipmentDsc), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("GroupEquipmentDsc", "Group Equipment")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' With no user verdict and ViewMode 0, a blank description hides the field. Visual Basic's =
    ''' treats Nothing as equal to "", so a missing description is hidden as well. Other ViewModes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property GroupEquipmentDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupEquipmentDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        Dim checkValue As string = GroupEquipmentDsc
                        If checkValue = ""
                            Return false
                        Else
                            Return true
                        End If
                    Else
                        Return true
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Readonly Property GroupEquipmentDsc_ToolTip As String
        Get
            ' A user tooltip that is empty or Nothing gives way to the "GroupEquipmentDsc_ToolTip"
            ' language string.
            Dim sTip as string = UserDefinedToolTip(NameOf(GroupEquipmentDsc))
            if sTip = "" then
                sTip = XperiosLanguage.GetLanguageString("GroupEquipmentDsc_ToolTip", "Enter Group Equipment")
            end if
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Key of the owning group. Its lookup fallback reads the "GroupID" column by literal name
    ''' rather than through NameOf.
    ''' </summary>
    <VSEditor("tblGroupEquipment", NameOf(GroupID))>
    Public Property GroupID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.GroupID
                Else
                    If Me.LKGroupEquipmentViewModel IsNot Nothing Then
                        Return Me.LKGroupEquipmentViewModel.GetValue(Of Guid)("GroupID")
                    Else
                        Return nothing
                    End If
                End If
            End If
        End Get
        Set
            If Me.ItemModel Is Nothing Then
                Return
            End If

            Dim PreviousValue As Guid = Me.ItemModel.GroupID
            ' When the key changes, "GroupID_GroupLK" is raised by name alongside GroupID, so
            ' bindings to the linked group refresh. The GroupID_* values derived from that group
            ' are not raised one by one here.
            If Me.ChangePropertyValue(ItemModel.GroupID, Value) Then
                RaisePropertyChanged(NameOf(GroupID))
                RaisePropertyChanged("GroupID_GroupIDLK")
            End If

            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True 

            Me.Modified = True
            ' PropertyModified is told the old group key, which lets user code react to a
            ' regrouping.
            Me.PropertyModified(NameOf(GroupID), PreviousValue)
        End Set
    End Property

    ''' <summary>
    ''' Language key "GroupID" with default text "Group ID"; a user label takes precedence.
    ''' </summary>
    Public ReadOnly Property GroupID_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Always shown when user code gives no verdict; no ViewMode test is made.
    ''' </summary>
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Readonly Property GroupID_ToolTip As String
        Get
            Dim sTip as string = UserDefinedToolTip(NameOf(GroupID))
            if sTip = "" then
                sTip = XperiosLanguage.GetLanguageString("GroupID_ToolTip", "Enter Group ID")
            end if
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' At design time, and when neither a model nor a lookup row is present, this returns an
    ''' explicit False rather than Nothing. For a Boolean both give the same result.
    ''' </summary>
    <VSEditor("tblGroupEquipment", NameOf(Mandatory))>
    Public Property Mandatory As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Mandatory
                Else
                    If Me.LKGroupEquipmentViewModel IsNot Nothing Then
                        ' The lookup column is named by a literal "Mandatory" string, so renaming
                        ' the model property will not update this key.
                        Return Me.LKGroupEquipmentViewModel.GetValue(Of Boolean)("Mandatory")
                    Else
                        Return False
                    End If
                End If
            End If
        End Get
        Set
            If Me.ItemModel Is Nothing Then
                Return
            End If

            ' Old flag kept for PropertyModified. The modified flags below are set even when the
            ' flag is assigned its current value.
            Dim PreviousValue As Boolean = Me.ItemModel.Mandatory
            If Me.ChangePropertyValue(ItemModel.Mandatory, Value) Then
                RaisePropertyChanged(NameOf(Mandatory))
            End If

            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True 

            Me.Modified = True
            Me.PropertyModified(NameOf(Mandatory), PreviousValue)
        End Set
    End Property

    Public ReadOnly Property Mandatory_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(Mandatory), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' No ViewMode rule applies to this Boolean, so False is shown just like True.
    ''' </summary>
    Public ReadOnly Property Mandatory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Mandatory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip default "Enter Mandatory" comes from the language string keyed "Mandatory_ToolTip".
    ''' </summary>
    Public Readonly Property Mandatory_ToolTip As String
        Get
            Dim sTip as string = UserDefinedToolTip(NameOf(Mandatory))
            if sTip = "" then
                sTip = XperiosLanguage.GetLanguageString("Mandatory_ToolTip", "Enter Mandatory")
            end if
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Same shape as GroupEquipmentDsc: a 50-character editor maximum, the same model-then-lookup
    ''' fallback, and Nothing when neither is present.
    ''' </summary>
    <VSEditor("tblGroupEquipment", NameOf(SizeExample), MaxLength := 50)>
    Public Property SizeExample As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SizeExample Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.SizeExample
                Else
                    If Me.LKGroupEquipmentViewModel IsNot Nothing Then
                        Return Me.LKGroupEquipmentViewModel.GetValue(Of String)(NameOf(ItemModel.SizeExample))
                    Else
                        Return nothing
                    End If
                End If
            End If
        End Get
        Set
            ' Rejecting Nothing first also skips the PreviousValue read and every modified flag
            ' for that assignment.
            If Value Is Nothing Then
                Return
            End If

            If Me.ItemModel Is Nothing Then
                Return
            End If

            Dim PreviousValue As String = Me.ItemModel.SizeExample
            If Me.ChangePropertyValue(ItemModel.SizeExample, Value) Then
                RaisePropertyChanged(NameOf(SizeExample))
            End If

            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True 

            Me.Modified = True
            Me.PropertyModified(NameOf(SizeExample), PreviousValue)
        End Set
    End Property

    ''' <summary>
    ''' Language key "SizeExample" with default text "Size Example".
    ''' </summary>
    Public ReadOnly Property SizeExample_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(SizeExample), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("SizeExample", "Size Example")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' With no user verdict in ViewMode 0, SizeExample "" or Nothing gives False and "M, L, XL"
    ''' gives True. In any other ViewMode the field is shown either way.
    ''' </summary>
    Public ReadOnly Property SizeExample_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SizeExample))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        Dim checkValue As string = SizeExample
                        If checkValue = ""
                            Return false
                        Else
                            Return true
                        End If
                    Else
                        Return true
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Readonly Property SizeExample_ToolTip As String
        Get
            Dim sTip as string = UserDefinedToolTip(NameOf(SizeExample))
            if sTip = "" then
                sTip = XperiosLanguage.GetLanguageString("SizeExample_ToolTip", "Enter Size Example")
            end if
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Boolean partner of SizeExample. It follows Mandatory's pattern: False at design time and
    ''' False when no data source is present.
    ''' </summary>
    <VSEditor("tblGroupEquipment", NameOf(SizeRequired))>
    Public Property SizeRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.SizeRequired
                Else
                    If Me.LKGroupEquipmentViewModel IsNot Nothing Then
                        ' Read from the lookup row by the literal key "SizeRequired".
                        Return Me.LKGroupEquipmentViewModel.GetValue(Of Boolean)("SizeRequired")
                    Else
                        Return False
                    End If
                End If
            End If
        End Get
        Set
            If Me.ItemModel Is Nothing Then
                Return
            End If

            ' Old value kept for PropertyModified; only SizeRequired itself is raised on change.
            Dim PreviousValue As Boolean = Me.ItemModel.SizeRequired
            If Me.ChangePropertyValue(ItemModel.SizeRequired, Value) Then
                RaisePropertyChanged(NameOf(SizeRequired))
            End If

            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True 

            Me.Modified = True
            Me.PropertyModified(NameOf(SizeRequired), PreviousValue)
        End Set
    End Property

    Public ReadOnly Property SizeRequired_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(SizeRequired), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("SizeRequired", "Size Required")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown for both True and False when user code gives no verdict.
    ''' </summary>
    Public ReadOnly Property SizeRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SizeRequired))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Readonly Property SizeRequired_ToolTip As String
        Get
            Dim sTip as string = UserDefinedToolTip(NameOf(SizeRequired))
            if sTip = "" then
                sTip = XperiosLanguage.GetLanguageString("SizeRequired_ToolTip", "Enter Size Required")
            end if
            Return sTip
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the base LKViewModel. This is the summary row that every field getter falls
    ''' back to while ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKGroupEquipmentViewModel As LKGroupEquipmentViewModel
        Get
           Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Delegates up through the parent collection, so an item with no collection reports Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property


    ''' <summary>
    ''' Every field is assigned before InitialiseViewModel, which runs last. ParentViewModel is read
    ''' with ?., so a Nothing collection leaves it Nothing. Attach=True still needs a collection,
    ''' because VmList is reached without a null check. ItemModel may be Nothing, and LKViewModel
    ''' then supplies the displayed values.
    ''' </summary>
    Public Sub New(
        ByVal ParentCollection As GroupEquipmentViewModelCollection, _
        ByVal Attach As Boolean, _
        ByVal ItemModel As IBaseModel, _
        Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, _
        Optional ByVal ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers the item in the collection's VmList. The Attached flag set above
        ' also makes later setters mark the collection as modified.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' Fixed type description for this item.
        Me.ItemTypeDsc = "GroupEquipments"

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Supplies a blank lookup row backed by a new LKGroupEquipmentModel, replacing whatever
    ''' LKViewModel held before. Until a model is loaded, getters will then read from this empty
    ''' row.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim NewLKViewModel As New LKGroupEquipmentViewModel
        NewLKViewModel.LKGroupEquipmentModel = New Models.LKGroupEquipmentModel
        Me.LKViewModel = NewLKViewModel
    End Sub

    ''' <summary>
    ''' Group list used only when there is no parent collection; items inside a collection read the
    ''' collection's list instead.
    ''' </summary>
    Private m_GroupLK As System.Collections.Generic.List(Of LKGroupViewModel)
    Private m_GroupID_GroupLK As LKGroupViewModel
    ''' <summary>
    ''' The getter prefers ParentCollection.GroupLK, while the setter writes m_GroupLK. While
    ''' ParentCollection is set, assigning here does not change what the getter returns. The change
    ''' notification is raised under the name "Group".
    ''' </summary>
    Public Property GroupLK() As System.Collections.Generic.List(Of LKGroupViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.GroupLK
            Else
                Return m_GroupLK
            End If
        End Get
        Set(value As System.Collections.Generic.List(Of LKGroupViewModel))
            ' The empty string passed as the last argument stops ChangePropertyValue's own
            ' notification from carrying a property name; the "Group" name is raised separately.
            If ChangePropertyValue(Of System.Collections.Generic.List(Of LKGroupViewModel))(m_GroupLK, value, "") Then
                RaisePropertyChanged("Group")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Makes a three-step choice. If GetAvailableLK returns a sequence, that sequence is copied
    ''' with ToList. Otherwise GroupLK is passed through FilterLookup under the key "Group". If no
    ''' group list has been loaded, the result is Nothing. LoadLookupsAsync raises this property
    ''' once it has set GroupLK.
    ''' </summary>
    Public ReadOnly Property AvailableGroupLK As System.Collections.Generic.List(Of LKGroupViewModel)
        Get
            Dim Temp = GetAvailableLK(Of LKGroupViewModel)()
            If Temp IsNot Nothing Then
                Return Temp.ToList
            ElseIf GroupLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKGroupViewModel)("Group", GroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only data from the linked group lookup, tagged with its tblGroup column and a
    ''' 100-character maximum. A missing lookup gives Nothing through the ?. operator; design mode
    ''' shows a placeholder.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength := 100)>
    Public ReadOnly Property GroupID_GroupDsc As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GroupDsc Value)"
            Else
                Return Me.GroupID_GroupLK?.GroupDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user override is looked up by the full property name, but the language key drops the
    ''' GroupID_ prefix. The same split holds for every GroupID_* label below.
    ''' </summary>
    Public ReadOnly Property GroupID_GroupDsc_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_GroupDsc), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 an empty or missing description is hidden. An item with no linked group
    ''' therefore hides this field in that mode.
    ''' </summary>
    Public ReadOnly Property GroupID_GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_GroupDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As string = GroupID_GroupDsc
                    If checkValue = ""
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Guid cannot be Nothing, so If(...?.ServiceType, Guid.Empty) substitutes Guid.Empty when no
    ''' group is linked.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.GroupID_GroupLK?.ServiceType, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_ServiceType_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_ServiceType), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Guid fields of this kind have no emptiness test, so an unlinked item still shows Guid.Empty
    ''' here unless user code hides it.
    ''' </summary>
    Public ReadOnly Property GroupID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same Guid.Empty substitution as ServiceType when GroupID_GroupLK is Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "CentreID")>
    Public ReadOnly Property GroupID_CentreID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.GroupID_GroupLK?.CentreID, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_CentreID_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_CentreID), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown whenever user code gives no verdict.
    ''' </summary>
    Public ReadOnly Property GroupID_CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_CentreID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so a missing group yields Nothing instead of a substitute value; at design
    ''' time a parsed Guid is returned.
    ''' </summary>
    <VSEditor("tblGroup", "Genre")>
    Public ReadOnly Property GroupID_Genre As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.Genre
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Genre_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_Genre), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 the field is hidden when the value is Nothing, for example when no group is
    ''' linked. Any Guid, Guid.Empty included, counts as present and is shown.
    ''' </summary>
    Public ReadOnly Property GroupID_Genre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_Genre))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_Genre
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' If(..., False) turns a missing group into False, so an unlinked item reads the same as a
    ''' group with this flag off.
    ''' </summary>
    <VSEditor("tblGroup", "UsePart")>
    Public ReadOnly Property GroupID_UsePart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return    If(Me.GroupID_GroupLK?.UsePart, False)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_UsePart_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_UsePart), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("UsePart", "Use Part")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Boolean group flags are shown whenever user code gives no verdict.
    ''' </summary>
    Public ReadOnly Property GroupID_UsePart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_UsePart))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same False-when-unlinked rule as UsePart.
    ''' </summary>
    <VSEditor("tblGroup", "UseMemberNo")>
    Public ReadOnly Property GroupID_UseMemberNo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return    If(Me.GroupID_GroupLK?.UseMemberNo, False)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_UseMemberNo_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_UseMemberNo), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("UseMemberNo", "Use Member No")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_UseMemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_UseMemberNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable like Genre, so the visibility test below can tell a missing rate from a present
    ''' one.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityRate")>
    Public ReadOnly Property GroupID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.ActivityRate
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityRate_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_ActivityRate), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 the field hides when no rate is present and shows when any Guid is present;
    ''' other ViewModes always show it.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_ActivityRate
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid taken straight from the linked group.
    ''' </summary>
    <VSEditor("tblGroup", "VATCode")>
    Public ReadOnly Property GroupID_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.VATCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default label text is the unspaced "VATCode", used when no language string exists.
    ''' </summary>
    Public ReadOnly Property GroupID_VATCode_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_VATCode), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ViewMode 0 only when the VAT code is Nothing.
    ''' </summary>
    Public ReadOnly Property GroupID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_VATCode
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to False when no group is linked.
    ''' </summary>
    <VSEditor("tblGroup", "GAEnabled")>
    Public ReadOnly Property GroupID_GAEnabled As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return    If(Me.GroupID_GroupLK?.GAEnabled, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default label text is the unspaced "GAEnabled".
    ''' </summary>
    Public ReadOnly Property GroupID_GAEnabled_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_GAEnabled), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("GAEnabled", "GAEnabled")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_GAEnabled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_GAEnabled))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so an unlinked group or an unset teacher both read Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "TeacherID")>
    Public ReadOnly Property GroupID_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.TeacherID
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_TeacherID_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_TeacherID), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' ViewMode 0 hides a Nothing value; any Guid is shown.
    ''' </summary>
    Public ReadOnly Property GroupID_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_TeacherID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_TeacherID
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read through GroupID_GroupLK; Nothing when no group is linked.
    ''' </summary>
    <VSEditor("tblGroup", "Department")>
    Public ReadOnly Property GroupID_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.Department
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Department_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_Department), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_Department))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_Department
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid; the ViewMode 0 rule below hides it when Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property GroupID_LedgerCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.LedgerCode
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_LedgerCode_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_LedgerCode), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_LedgerCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_LedgerCode
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the linked group, following the same pattern as Department and
    ''' LedgerCode.
    ''' </summary>
    <VSEditor("tblGroup", "ActivitySection")>
    Public ReadOnly Property GroupID_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.ActivitySection
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivitySection_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_ActivitySection), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_ActivitySection))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_ActivitySection
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the linked group; Nothing when no group is linked.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityLevel")>
    Public ReadOnly Property GroupID_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.ActivityLevel
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityLevel_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_ActivityLevel), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_ActivityLevel))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_ActivityLevel
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte value: design mode shows 1 and a missing group gives 0. The visibility below has no
    ''' zero test, so 0 is still shown.
    ''' </summary>
    <VSEditor("tblGroup", "AgeFrom")>
    Public ReadOnly Property GroupID_AgeFrom As byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return    If(Me.GroupID_GroupLK?.AgeFrom, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeFrom_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_AgeFrom), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_AgeFrom))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rules as AgeFrom: design mode 1, unlinked 0, and shown whatever its value.
    ''' </summary>
    <VSEditor("tblGroup", "AgeTo")>
    Public ReadOnly Property GroupID_AgeTo As byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return    If(Me.GroupID_GroupLK?.AgeTo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeTo_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_AgeTo), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_AgeTo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Long text from the linked group; Nothing when no group is linked.
    ''' </summary>
    <VSEditor("tblGroup", "FullDsc", MaxLength := 4000)>
    Public ReadOnly Property GroupID_FullDsc As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            Else
                Return Me.GroupID_GroupLK?.FullDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key "FullDsc" with the shortened default text "Full".
    ''' </summary>
    Public ReadOnly Property GroupID_FullDsc_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_FullDsc), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Blank or missing text is hidden in ViewMode 0, using the same "" comparison that also
    ''' matches Nothing.
    ''' </summary>
    Public ReadOnly Property GroupID_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_FullDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As string = GroupID_FullDsc
                    If checkValue = ""
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Long text read through GroupID_GroupLK; the attribute records a 4000-character maximum.
    ''' </summary>
    <VSEditor("tblGroup", "Audience", MaxLength := 4000)>
    Public ReadOnly Property GroupID_Audience As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            Else
                Return Me.GroupID_GroupLK?.Audience
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Audience_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_Audience), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_Audience))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As string = GroupID_Audience
                    If checkValue = ""
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Long text from the linked group, hidden when blank in ViewMode 0.
    ''' </summary>
    <VSEditor("tblGroup", "MinimumRequirements", MaxLength := 4000)>
    Public ReadOnly Property GroupID_MinimumRequirements As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            Else
                Return Me.GroupID_GroupLK?.MinimumRequirements
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_MinimumRequirements_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_MinimumRequirements), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_MinimumRequirements))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As string = GroupID_MinimumRequirements
                    If checkValue = ""
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Long text from the linked group; Nothing when unlinked.
    ''' </summary>
    <VSEditor("tblGroup", "Instructions", MaxLength := 4000)>
    Public ReadOnly Property GroupID_Instructions As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            Else
                Return Me.GroupID_GroupLK?.Instructions
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Instructions_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_Instructions), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_Instructions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As string = GroupID_Instructions
                    If checkValue = ""
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the linked group.
    ''' </summary>
    <VSEditor("tblGroup", "ReportDiscipline")>
    Public ReadOnly Property GroupID_ReportDiscipline As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.ReportDiscipline
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_ReportDiscipline_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_ReportDiscipline), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' ViewMode 0 hides this field when no report discipline is present.
    ''' </summary>
    Public ReadOnly Property GroupID_ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_ReportDiscipline))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_ReportDiscipline
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text from the linked group. Its visibility hides a blank value in ViewMode 0.
    ''' </summary>
    <VSEditor("tblGroup", "Tags", MaxLength := 4000)>
    Public ReadOnly Property GroupID_Tags As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                Return Me.GroupID_GroupLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Tags_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_Tags), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_Tags))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As string = GroupID_Tags
                    If checkValue = ""
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode shows 0 for this Integer, unlike the other numeric fields, which show 1.
    ''' </summary>
    <VSEditor("tblGroup", "EvidenceRequired")>
    Public ReadOnly Property GroupID_EvidenceRequired As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                ' An Integer holding a GroupModel.EvidenceRequiredEnum value. It reads 0 when no
                ' group is linked.
                Return    If(Me.GroupID_GroupLK?.EvidenceRequired, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-code format wins. Otherwise the Integer is matched against
    ''' GroupModel.EvidenceRequiredEnum: No gives "Not Required" and WithApplication gives "With
    ''' Application". Any other value gives "". These texts are fixed English rather than language
    ''' strings.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_Formatted As String
        Get
            Dim sFormattedValue As string = ""
            If UserGetFormattedValue(NameOf(GroupID_EvidenceRequired), sFormattedValue) = False Then
                Select Case GroupID_EvidenceRequired
                    Case Models.GroupModel.EvidenceRequiredEnum.No
                        sFormattedValue = "Not Required"
                    Case Models.GroupModel.EvidenceRequiredEnum.WithApplication
                        sFormattedValue = "With Application"
                    Case Else
                    sFormattedValue = ""
                End Select
            End If
            Return sFormattedValue
        End Get
    End Property

    Public ReadOnly Property GroupID_EvidenceRequired_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_EvidenceRequired), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 the field is hidden when the value equals EvidenceRequiredEnum.No and shown
    ''' for anything else. Other ViewModes always show it.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_EvidenceRequired))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        Dim checkValue as Integer = GroupID_EvidenceRequired 
                        If checkValue = Models.GroupModel.EvidenceRequiredEnum.No Then
                            Return false
                         Else
                            Return true
                        End If
                    Else
                        Return true
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility keyed by the literal name "GroupID_EvidenceRequired_No". User code can
    ''' hide this one choice while keeping the others; with no verdict it is shown.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_EvidenceRequired_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the WithApplication choice, shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text read from the linked group; Nothing when no group is linked.
    ''' </summary>
    <VSEditor("tblGroup", "EvidenceDsc", MaxLength := 4000)>
    Public ReadOnly Property GroupID_EvidenceDsc As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EvidenceDsc Value)"
            Else
                Return Me.GroupID_GroupLK?.EvidenceDsc
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_EvidenceDsc_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_EvidenceDsc), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' A blank evidence description is hidden in ViewMode 0.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_EvidenceDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As string = GroupID_EvidenceDsc
                    If checkValue = ""
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean read from the linked group, False when unlinked.
    ''' </summary>
    <VSEditor("tblGroup", "RequestExperience")>
    Public ReadOnly Property GroupID_RequestExperience As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return    If(Me.GroupID_GroupLK?.RequestExperience, False)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestExperience_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_RequestExperience), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_RequestExperience))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean read from the linked group, False when unlinked.
    ''' </summary>
    <VSEditor("tblGroup", "RequestReason")>
    Public ReadOnly Property GroupID_RequestReason As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return    If(Me.GroupID_GroupLK?.RequestReason, False)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestReason_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_RequestReason), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_RequestReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Label only, keyed by the literal "GroupID_Archive" for the user override and "Archive" for
    ''' the language string; no matching value getter sits beside it.
    ''' </summary>
    Public ReadOnly Property GroupID_Archive_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc("GroupID_Archive", sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the same literal key; shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property GroupID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean read from the linked group, False when unlinked.
    ''' </summary>
    <VSEditor("tblGroup", "RequestShareContactInfo")>
    Public ReadOnly Property GroupID_RequestShareContactInfo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return    If(Me.GroupID_GroupLK?.RequestShareContactInfo, False)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestShareContactInfo_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_RequestShareContactInfo), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("RequestShareContactInfo", "Request Share Contact Info")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_RequestShareContactInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_RequestShareContactInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean read from the linked group, False when unlinked.
    ''' </summary>
    <VSEditor("tblGroup", "UsePartLevel")>
    Public ReadOnly Property GroupID_UsePartLevel As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return    If(Me.GroupID_GroupLK?.UsePartLevel, False)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_UsePartLevel_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_UsePartLevel), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("UsePartLevel", "Use Part Level")
            End If
            return sLabel
        End Get
    End Property

    Public ReadOnly Property GroupID_UsePartLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_UsePartLevel))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid; Nothing when no group is linked.
    ''' </summary>
    <VSEditor("tblGroup", "AdditionalInformationForm")>
    Public ReadOnly Property GroupID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.GroupID_GroupLK?.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_AdditionalInformationForm_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_AdditionalInformationForm), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' ViewMode 0 hides the field when no form is linked.
    ''' </summary>
    Public ReadOnly Property GroupID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As Guid? = GroupID_AdditionalInformationForm
                    If checkValue Is Nothing
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer: design mode shows 1 and a missing group gives 0.
    ''' </summary>
    <VSEditor("tblGroup", "Capacity")>
    Public ReadOnly Property GroupID_Capacity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return    If(Me.GroupID_GroupLK?.Capacity, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Capacity_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_Capacity), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 a capacity of 0 hides the field, so it is also hidden whenever no group is
    ''' linked. A capacity of 25 would be shown.
    ''' </summary>
    Public ReadOnly Property GroupID_Capacity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_Capacity))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        Dim checkValue As Integer = GroupID_Capacity
                        If checkValue = 0
                            Return false
                        Else
                            Return true
                        End If
                    Else
                        Return true
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte: design mode 1, unlinked 0, compared against OverCapacityOptionEnum in the formatted
    ''' text below.
    ''' </summary>
    <VSEditor("tblGroup", "OverCapacityOption")>
    Public ReadOnly Property GroupID_OverCapacityOption As byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return    If(Me.GroupID_GroupLK?.OverCapacityOption, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-code format wins. Otherwise DontAllow, Allow and AddToWaitingList map to the fixed
    ''' texts "Dont Allow", "Allow" and "Add to waiting list". Any other byte gives "".
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_Formatted As String
        Get
            Dim sFormattedValue As string = ""
            If UserGetFormattedValue(NameOf(GroupID_OverCapacityOption), sFormattedValue) = False Then
                Select Case GroupID_OverCapacityOption
                    Case Models.GroupModel.OverCapacityOptionEnum.DontAllow
                        sFormattedValue = "Dont Allow"
                    Case Models.GroupModel.OverCapacityOptionEnum.Allow
                        sFormattedValue = "Allow"
                    Case Models.GroupModel.OverCapacityOptionEnum.AddToWaitingList
                        sFormattedValue = "Add to waiting list"
                    Case Else
                    sFormattedValue = ""
                End Select
            End If
            Return sFormattedValue
        End Get
    End Property

    Public ReadOnly Property GroupID_OverCapacityOption_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_OverCapacityOption), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The value itself is shown whenever user code gives no verdict; the option properties below
    ''' control individual choices.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_OverCapacityOption))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ThisViewMode As Integer = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility keyed by the literal "GroupID_OverCapacityOption_DontAllow", shown by
    ''' default.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_DontAllow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_DontAllow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Allow choice, shown by default.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_Allow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_Allow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the AddToWaitingList choice, shown by default.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_AddToWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return true
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tagged with tblServiceType rather than tblGroup, yet still read from the linked group
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength := 100)>
    Public ReadOnly Property GroupID_ServiceTypeDsc As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                Return Me.GroupID_GroupLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_ServiceTypeDsc_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_ServiceTypeDsc), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' A blank or missing service type description is hidden in ViewMode 0.
    ''' </summary>
    Public ReadOnly Property GroupID_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_ServiceTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As string = GroupID_ServiceTypeDsc
                    If checkValue = ""
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a one-character column. The value is read from the linked group and is
    ''' Nothing when unlinked.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength := 1)>
    Public ReadOnly Property GroupID_InvoiceFrequency As string
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceFrequency Value)"
            Else
                Return Me.GroupID_GroupLK?.InvoiceFrequency
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_InvoiceFrequency_Label As String
        Get
            Dim sLabel as String = ""
            If Not UserGetLabelDsc(NameOf(GroupID_InvoiceFrequency), sLabel ) Then
                sLabel = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            return sLabel
        End Get
    End Property

    ''' <summary>
    ''' A blank or missing frequency is hidden in ViewMode 0; other ViewModes show it.
    ''' </summary>
    Public ReadOnly Property GroupID_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID_InvoiceFrequency))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True 
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = 0 Then
                    Dim checkValue As string = GroupID_InvoiceFrequency
                    If checkValue = ""
                        Return false
                    Else
                        Return true
                    End If
                Else
                    Return true
                End If
            End Select
            Return False
        End Get
    End Property


End Class
