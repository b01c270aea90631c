' Exposes a resource record's editable fields to a data-bound card, together with a label, tooltip
' and visibility flag for each field. Every value getter reads ItemModel when one is attached and
' otherwise asks LKResourceViewModel by field name, so the same card can show a full record or a
' lookup entry. Setters write through ChangePropertyValue and raise notifications for the value
' and for any formatted or visibility property computed from it. Each setter then reports the
' prior value to PropertyModified. The User... hooks are asked first for labels, tooltips,
' formatting, visibility and form size, and the built-in defaults apply only when a hook declines.
Imports System.Collections.ObjectModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class ResourceViewModel
    Inherits RecordCardBaseViewModel(Of ResourceModel)

    Private Property vmLK As ObservableCollection(Of ILKResourceViewModel)
    ''' <summary>
    ''' GetAbbrv is asked first, and it falls back only when that returns an empty string. The
    ''' fallback is the lookup view model's abbreviation when one is attached, or else an
    ''' abbreviation derived from DisplayName. In the designer a fixed value is returned before any
    ''' hook runs.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            End If
            Dim abbrv As String = GetAbbrv()
            If abbrv = "" Then
                If LKViewModel Is Nothing Then 'is accessed from the Container Card then Indepentent
                    ' DisplayName goes through its own fallback chain, so the abbreviation follows
                    ' whatever name the card is showing.
                    abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return abbrv
        End Get
    End Property
    ''' <summary>
    ''' The name is resolved in this order: GetDisplayName, then ResourceDsc when there is no lookup
    ''' view model, then a fixed text for a record being added. With a lookup view model, that
    ''' model's DisplayName is used instead. For example, with no hook, ResourceDsc set to Nothing
    ''' and ItemModel.IsAdded True, the result is "Adding New Record". The same empty fields on an
    ''' existing record give an empty string.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim Value As String = GetDisplayName()
            If Value = "" Then  'set the DisplayName if a function was not provided
                If LKViewModel Is Nothing Then 'is accessed from the Container Card then Indepentent
                    ' CoreFunctions.IIf maps a Nothing description to an empty string, so this
                    ' path never returns Nothing.
                    Value = CoreFunctions.IIf(ResourceDsc Is Nothing, "", ResourceDsc)
                    ' ItemModel is tested first, and AndAlso short-circuits, so IsAdded is only
                    ' read when a model is attached.
                    If Value = "" AndAlso Not (ItemModel Is Nothing) AndAlso ItemModel.IsAdded Then
                        Value = "Adding New Record"
                    End If
                Else
                    Value = LKViewModel.DisplayName
                End If
            End If
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Assigning to FormWidth inside its own getter sets the value the getter returns when the
    ''' block ends. Any positive result from UserGetFormWidth is used, and zero or a negative result
    ''' falls back to 800. The hook is called twice, once for the test and once to read the value.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                FormWidth = UserGetFormWidth()
            Else
                FormWidth = 800
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rule as FormWidth: a positive UserGetFormHeight result is used, and
    ''' otherwise 1130.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                FormHeight = UserGetFormHeight()
            Else
                FormHeight = 1130
            End If
        End Get
    End Property
    ''' <summary>
    ''' Typed access to LKViewModel; the value getters below read from it whenever ItemModel is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property LKResourceViewModel As LKResourceViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' ParentViewModel takes the separate view model when one is passed, and otherwise the record
    ''' card parent. The parameterless constructor assigns none of these three.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

#Region "Value Property"

    ''' <summary>
    ''' Values are read in this order: fixed designer text, ItemModel's field, the lookup view
    ''' model's "LocationSection" value, and Nothing when neither source exists.
    ''' </summary>
    <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
    Public Property LocationSection As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LocationSection Value)"
            End If
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.LocationSection
            ElseIf Not (LKResourceViewModel Is Nothing) Then
                Return LKResourceViewModel.GetValue(Of String)("LocationSection")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this setter cannot clear the field to Nothing, though
            ' an empty string is accepted.
            If value Is Nothing Then Exit Property
            ' old is captured before ChangePropertyValue writes, so PropertyModified receives the
            ' value from before the edit. Only the notification depends on ChangePropertyValue
            ' reporting a change; PropertyModified runs every time.
            Dim old As String = ItemModel.LocationSection
            If ChangePropertyValue(ItemModel.LocationSection, value, "LocationSection") Then RaisePropertyChanged("LocationSection")
            PropertyModified("LocationSection", old, True)
        End Set
    End Property
    Public ReadOnly Property LocationSection_Label As String
        Get
            Dim label As String = ""
            ' When UserGetLabelDsc returns True, the label it supplied is used. Otherwise
            ' EnsembleViewModel.GetTextString is called with the field key and a spaced-out text.
            If Not UserGetLabelDsc("LocationSection", label) Then
                label = EnsembleViewModel.GetTextString("LocationSection", "Location Section")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property LocationSection_Visible As Boolean
        Get
            ' A No or Yes from UserCodeCheckVisibility overrides everything. Under Default, View
            ' mode hides the field when LocationSection is empty or Nothing, because VB treats
            ' Nothing = "" as True. Every other view mode shows it. Any enum value not listed
            ' hides it.
            Select Case UserCodeCheckVisibility("LocationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return If(LocationSection = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LocationSection_ToolTip As String
        Get
            ' An empty result from UserDefinedToolTip falls back to "Enter " plus the raw field
            ' name, not the label text.
            Dim tooltip As String = UserDefinedToolTip("LocationSection")
            If tooltip = "" Then tooltip = "Enter LocationSection"
            Return tooltip
        End Get
    End Property

    Public ReadOnly Property DateLastTested_Formatted As String
        Get
            Dim retStr As String = ""
            ' When UserGetFormattedValue returns False and a date is set, the date is formatted as
            ' a two-digit day, an abbreviated month name and a two-digit year. The month name
            ' follows the current UI culture. With no date the result is an empty string.
            If Not UserGetFormattedValue("DateLastTested", retStr) Then
                If DateLastTested.HasValue Then
                    retStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateLastTested)
                End If
            End If
            Return retStr
        End Get
    End Property
    ''' <summary>
    ''' For an attached ItemModel with no date, Nothing is returned. The lookup view model is
    ''' consulted only when ItemModel itself is Nothing, never to fill in a missing date on an
    ''' existing model.
    ''' </summary>
    <VSEditor("tblResource", "DateLastTested")>
    Public Property DateLastTested As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If Not (ItemModel Is Nothing) Then
                If ItemModel.DateLastTested.HasValue Then
                    Return ItemModel.DateLastTested
                Else
                    Return Nothing
                End If
            ElseIf Not (LKResourceViewModel Is Nothing) Then
                Return LKResourceViewModel.GetValue(Of Nullable(Of Date))("DateLastTested")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Date))
            Dim old As Nullable(Of Date) = ItemModel.DateLastTested
            ' DateLastTested_Formatted is computed from this value, so it is notified alongside
            ' the raw date.
            If ChangePropertyValue(ItemModel.DateLastTested, value, "DateLastTested") Then
                RaisePropertyChanged("DateLastTested")
                RaisePropertyChanged("DateLastTested_Formatted")
            End If
            PropertyModified("DateLastTested", old, True)
        End Set
    End Property
    Public ReadOnly Property DateLastTested_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("DateLastTested", label) Then
                label = EnsembleViewModel.GetTextString("DateLastTested", "Date Last Tested")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Ticking sets the date to today with the time part dropped, replacing any date already set.
    ''' Unticking clears it. Going through the DateLastTested setter means that property and its
    ''' formatted text are notified and recorded under their own name. This setter then records the
    ''' change again under the IsChecked name, passing the prior HasValue.
    ''' </summary>
    Public Property DateLastTested_IsChecked As Boolean
        Get
            Return Me.DateLastTested.HasValue
        End Get
        Set(value As Boolean)
            Dim old As Boolean = Me.DateLastTested.HasValue
            If Not value Then
                Me.DateLastTested = Nothing
            Else
                Me.DateLastTested = Date.Now.Date
            End If
            RaisePropertyChanged("DateLastTested_IsChecked")
            ' Visible is raised because, in View mode, visibility depends on whether a date
            ' exists.
            RaisePropertyChanged("DateLastTested_Visible")
            PropertyModified("DateLastTested_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property DateLastTested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateLastTested")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Default in View mode the field shows only when a date is set.
                        Return If(Me.DateLastTested.HasValue, True, False)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DateLastTested_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("DateLastTested")
            If tooltip = "" Then tooltip = "Enter DateLastTested"
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Uses the same hook-then-format rule as DateLastTested_Formatted, in the current UI culture.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_Formatted As String
        Get
            Dim retStr As String = ""
            If Not UserGetFormattedValue("DateLastStockTake", retStr) Then
                If DateLastStockTake.HasValue Then
                    retStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateLastStockTake)
                End If
            End If
            Return retStr
        End Get
    End Property
    <VSEditor("tblResource", "DateLastStockTake")>
    Public Property DateLastStockTake As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Resolved like DateLastTested: the model's date or Nothing when a model is attached,
            ' and the lookup value only without a model.
            If Not (ItemModel Is Nothing) Then
                If ItemModel.DateLastStockTake.HasValue Then
                    Return ItemModel.DateLastStockTake
                Else
                    Return Nothing
                End If
            ElseIf Not (LKResourceViewModel Is Nothing) Then
                Return LKResourceViewModel.GetValue(Of Nullable(Of Date))("DateLastStockTake")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Date))
            Dim old As Nullable(Of Date) = ItemModel.DateLastStockTake
            ' The formatted text depends on this date, so both names are notified when it changes.
            If ChangePropertyValue(ItemModel.DateLastStockTake, value, "DateLastStockTake") Then
                RaisePropertyChanged("DateLastStockTake")
                RaisePropertyChanged("DateLastStockTake_Formatted")
            End If
            PropertyModified("DateLastStockTake", old, True)
        End Set
    End Property
    Public ReadOnly Property DateLastStockTake_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("DateLastStockTake", label) Then
                label = EnsembleViewModel.GetTextString("DateLastStockTake", "Date Last Stock Take")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Ticking stamps today's date, overwriting any existing one, and unticking clears it. The
    ''' value and the tick are each recorded once with PropertyModified.
    ''' </summary>
    Public Property DateLastStockTake_IsChecked As Boolean
        Get
            Return Me.DateLastStockTake.HasValue
        End Get
        Set(value As Boolean)
            Dim old As Boolean = Me.DateLastStockTake.HasValue
            If Not value Then
                Me.DateLastStockTake = Nothing
            Else
                Me.DateLastStockTake = Date.Now.Date
            End If
            RaisePropertyChanged("DateLastStockTake_IsChecked")
            RaisePropertyChanged("DateLastStockTake_Visible")
            PropertyModified("DateLastStockTake_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property DateLastStockTake_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateLastStockTake")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Default in View mode the field shows only when a stock-take date
                        ' is set.
                        Return If(Me.DateLastStockTake.HasValue, True, False)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DateLastStockTake_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("DateLastStockTake")
            If tooltip = "" Then tooltip = "Enter DateLastStockTake"
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' ResourceGroup is a non-nullable Guid, so the final Return Nothing yields the type's default
    ''' value rather than a null.
    ''' </summary>
    <VSEditor("tblResource", "ResourceGroup")>
    Public Property ResourceGroup As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.ResourceGroup
            ElseIf Not (LKResourceViewModel Is Nothing) Then
                Return LKResourceViewModel.GetValue(Of Guid)("ResourceGroup")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Unlike the string setters, this one has no Nothing guard, because a Guid cannot be
            ' Nothing.
            Dim old As Guid = ItemModel.ResourceGroup
            If ChangePropertyValue(ItemModel.ResourceGroup, value, "ResourceGroup") Then RaisePropertyChanged("ResourceGroup")
            PropertyModified("ResourceGroup", old, True)
        End Set
    End Property
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup", label) Then
                label = EnsembleViewModel.GetTextString("ResourceGroup", "Resource Group")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other fields, under Default ResourceGroup shows in every view mode, including
    ''' View mode whatever its value. Only an explicit No or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ResourceGroup")
            If tooltip = "" Then tooltip = "Enter ResourceGroup"
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Return Nothing on an Integer yields 0, so a card with neither source reports a quantity of
    ''' zero.
    ''' </summary>
    <VSEditor("tblResource", "Quantity")>
    Public Property Quantity As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.Quantity
            ElseIf Not (LKResourceViewModel Is Nothing) Then
                Return LKResourceViewModel.GetValue(Of Integer)("Quantity")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim old As Integer = ItemModel.Quantity
            If ChangePropertyValue(ItemModel.Quantity, value, "Quantity") Then RaisePropertyChanged("Quantity")
            PropertyModified("Quantity", old, True)
        End Set
    End Property
    Public ReadOnly Property Quantity_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Quantity", label) Then
                label = EnsembleViewModel.GetTextString("Quantity", "Quantity")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a quantity of 0 hides the field. For example, 3 shows and 0
                        ' hides, and a negative value still shows because only equality with 0 is
                        ' tested.
                        Return If(Quantity = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Quantity_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Quantity")
            If tooltip = "" Then tooltip = "Enter Quantity"
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Read like Quantity: the designer value, then the model, then the lookup's "QuantityOut", and
    ''' otherwise 0 through Return Nothing.
    ''' </summary>
    <VSEditor("tblResource", "QuantityOut")>
    Public Property QuantityOut As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.QuantityOut
            ElseIf Not (LKResourceViewModel Is Nothing) Then
                Return LKResourceViewModel.GetValue(Of Integer)("QuantityOut")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim old As Integer = ItemModel.QuantityOut
            If ChangePropertyValue(ItemModel.QuantityOut, value, "QuantityOut") Then RaisePropertyChanged("QuantityOut")
            PropertyModified("QuantityOut", old, True)
        End Set
    End Property
    Public ReadOnly Property QuantityOut_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("QuantityOut", label) Then
                label = EnsembleViewModel.GetTextString("QuantityOut", "Quantity Out")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property QuantityOut_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuantityOut")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Follows the same zero rule as Quantity_Visible, applied to QuantityOut.
                        Return If(QuantityOut = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property QuantityOut_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("QuantityOut")
            If tooltip = "" Then tooltip = "Enter QuantityOut"
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries MaxLength 256. Reading follows the same source order as
    ''' LocationSection.
    ''' </summary>
    <VSEditor("tblResource", "Accessories", MaxLength:=256)>
    Public Property Accessories As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Accessories Value)"
            End If
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.Accessories
            ElseIf Not (LKResourceViewModel Is Nothing) Then
                Return LKResourceViewModel.GetValue(Of String)("Accessories")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with LocationSection, Nothing is ignored, so clearing the field needs an empty
            ' string.
            If value Is Nothing Then Exit Property
            Dim old As String = ItemModel.Accessories
            If ChangePropertyValue(ItemModel.Accessories, value, "Accessories") Then RaisePropertyChanged("Accessories")
            PropertyModified("Accessories", old, True)
        End Set
    End Property
    Public ReadOnly Property Accessories_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Accessories", label) Then
                label = EnsembleViewModel.GetTextString("Accessories", "Accessories")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Accessories_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Accessories")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when Accessories is empty or Nothing.
                        Return If(Accessories = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Accessories_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Accessories")
            If tooltip = "" Then tooltip = "Enter Accessories"
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the string fields, keyed on Variation being empty in View mode.
    ''' </summary>
    Public ReadOnly Property Variation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Variation")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return If(Variation = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Variation_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Variation")
            If tooltip = "" Then tooltip = "Enter Variation"
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "ResourceType")>
    Public Property ResourceType As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' An ItemModel with no type returns Nothing. The lookup's "ResourceType" is read only
            ' when no ItemModel exists.
            If Not (ItemModel Is Nothing) Then
                If ItemModel.ResourceType.HasValue Then
                    Return ItemModel.ResourceType
                Else
                    Return Nothing
                End If
            ElseIf Not (LKResourceViewModel Is Nothing) Then
                Return LKResourceViewModel.GetValue(Of Nullable(Of Guid))("ResourceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            Dim old As Nullable(Of Guid) = ItemModel.ResourceType
            ' Setting Nothing here is allowed and clears the type; ResourceType_IsChecked relies
            ' on this when it is unticked.
            If ChangePropertyValue(ItemModel.ResourceType, value, "ResourceType") Then RaisePropertyChanged("ResourceType")
            PropertyModified("ResourceType", old, True)
        End Set
    End Property
    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceType", label) Then
                label = EnsembleViewModel.GetTextString("ResourceType", "Resource Type")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unticking clears ResourceType. Ticking does not write ResourceType directly. Instead it
    ''' assigns the first entry of AvailableResourceTypeLK to ResourceType_ResourceTypeLK and raises
    ''' that property's change. When the list is empty, a message is shown and ResourceType stays as
    ''' it was. The IsChecked notification that follows lets a bound check box re-read HasValue and
    ''' show the unchanged state.
    ''' </summary>
    Public Property ResourceType_IsChecked As Boolean
        Get
            Return Me.ResourceType.HasValue
        End Get
        Set(value As Boolean)
            Dim old As Boolean = Me.ResourceType.HasValue
            If Not value Then
                Me.ResourceType = Nothing
            Else
                ' Count is checked before element 0 is read; indexing an empty list would throw.
                If AvailableResourceTypeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ResourceType_Label, "No 'Resource Types' found. Please close this form and define at least one 'Resource Type' in order to select this option")
                Else
                    ResourceType_ResourceTypeLK = AvailableResourceTypeLK(0)
                    RaisePropertyChanged("ResourceType_ResourceTypeLK")
                End If
            End If
            RaisePropertyChanged("ResourceType_IsChecked")
            RaisePropertyChanged("ResourceType_Visible")
            PropertyModified("ResourceType_IsChecked", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Default in View mode the field shows only when a type is set.
    ''' </summary>
    Public ReadOnly Property ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return If(Me.ResourceType.HasValue, True, False)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceType_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ResourceType")
            If tooltip = "" Then tooltip = "Enter ResourceType"
            Return tooltip
        End Get
    End Property

    <VSEditor("tblResource", "ResourceLocation")>
    Public Property ResourceLocation As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Same source order as ResourceType: the model's nullable value, then the lookup's
            ' "ResourceLocation", then Nothing.
            If Not (ItemModel Is Nothing) Then
                If ItemModel.ResourceLocation.HasValue Then
                    Return ItemModel.ResourceLocation
                Else
                    Return Nothing
                End If
            ElseIf Not (LKResourceViewModel Is Nothing) Then
                Return LKResourceViewModel.GetValue(Of Nullable(Of Guid))("ResourceLocation")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            Dim old As Nullable(Of Guid) = ItemModel.ResourceLocation
            If ChangePropertyValue(ItemModel.ResourceLocation, value, "ResourceLocation") Then RaisePropertyChanged("ResourceLocation")
            PropertyModified("ResourceLocation", old, True)
        End Set
    End Property
    Public ReadOnly Property ResourceLocation_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceLocation", label) Then
                label = EnsembleViewModel.GetTextString("ResourceLocation", "Resource Location")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Mirrors ResourceType_IsChecked. Unticking clears the location. Ticking picks the first entry
    ''' of AvailableResourceLocationLK through ResourceLocation_ResourceLocationLK, or shows a
    ''' message and changes nothing when that list is empty.
    ''' </summary>
    Public Property ResourceLocation_IsChecked As Boolean
        Get
            Return Me.ResourceLocation.HasValue
        End Get
        Set(value As Boolean)
            Dim old As Boolean = Me.ResourceLocation.HasValue
            If Not value Then
                Me.ResourceLocation = Nothing
            Else
                ' The empty check guards the index of element 0 below.
                If AvailableResourceLocationLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ResourceLocation_Label, "No 'Resource Locations' found. Please close this form and define at least one 'Resource Location' in order to select this option")
                Else
                    ResourceLocation_ResourceLocationLK = AvailableResourceLocationLK(0)
                    RaisePropertyChanged("ResourceLocation_ResourceLocationLK")
                End If
            End If
            RaisePropertyChanged("ResourceLocation_IsChecked")
            RaisePropertyChanged("ResourceLocation_Visible")
            PropertyModified("ResourceLocation_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property ResourceLocation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Default in View mode the field shows only when a location is set.
                        Return If(Me.ResourceLocation.HasValue, True, False)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceLocation_ToolTip As String
        Get
            ' As with every tooltip here, a non-empty hook result wins, and the fallback uses the
            ' raw field name.
            Dim tooltip As String = UserDefinedToolTip("ResourceLocation")
            If tooltip = "" Then tooltip = "Enter ResourceLocation"
            Return tooltip
        End Get
    End Property

#End Region

End Class
