' Presents one ledger code record to data-bound views, exposing the code, description, reference
' and type as properties that read from the loaded ItemModel first and otherwise from the lookup
' view model. Each field comes with a label, a visibility flag and a tooltip; each of these first
' asks the user-code hook and only falls back to a language string or a fixed rule when the hook
' gives nothing. Setters write through ChangePropertyValue, raise change notifications and then
' report the edit with PropertyModified. The type field also gets a sorted enum list and a
' selected-pair property so that a picker can bind to it. The display name and abbreviation are
' built from these values.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Partial Public Class LedgerCodeViewModel
    Inherits RecordCardBaseViewModel(Of LedgerCodeModel)
#Region "Lookup Support"
    Public ReadOnly Property LedgerCodeTypeEnums As IEnumerable(Of KeyValuePair(Of LedgerCodeModel.LedgerCodeTypeEnum, String))
        Get
            ' Sorts the enum pairs by their display text, not by numeric value, so a picker bound
            ' here lists the types alphabetically by label.
            Return CoreFunctions.GetEnumList(Of LedgerCodeModel.LedgerCodeTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedLedgerCodeType As KeyValuePair(Of LedgerCodeModel.LedgerCodeTypeEnum, String)
        Get
            ' Matches the pair whose enum key equals the integer type. When LedgerCodeType is
            ' Nothing, or no key matches, FirstOrDefault yields the default KeyValuePair (default
            ' enum key, Nothing text) rather than throwing.
            Return LedgerCodeTypeEnums.Where(Function(x) x.Key = LedgerCodeType).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of LedgerCodeModel.LedgerCodeTypeEnum, String))
            ' Routes through the LedgerCodeType setter, so a Nothing type is ignored there and the
            ' model is only touched when ItemModel is loaded. That setter notifies LedgerCodeType
            ' and LedgerCodeType_Formatted but not this property.
            LedgerCodeType = value.Key
        End Set
    End Property
#End Region

    ' Place none lookup properties and methods in this part of the code


#Region "LedgerCode"
    <VSEditor("tblLedgerCode", "LedgerCode")>
    Public Property LedgerCode As Guid
        Get
            ' Return the value from the model
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Read order is the full model first, then the lookup view model's "ID" column. With
            ' neither present, the getter returns the Guid default.
            If ItemModel IsNot Nothing Then
                Return ItemModel.LedgerCode
            ElseIf LKLedgerCodeViewModel IsNot Nothing Then
                Return LKLedgerCodeViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' With no ItemModel the assignment is dropped silently. PropertyModified runs with the
            ' original value even when ChangePropertyValue reports no change.
            If ItemModel IsNot Nothing Then
                ' Get a copy of the current value
                Dim orig As Guid = ItemModel.LedgerCode
                ' Set the value of the model
                If ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then RaisePropertyChanged("LedgerCode")
                PropertyModified("LedgerCode", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim UserLabel As String = ""
            ' UserGetLabelDsc fills UserLabel by reference and returns True when user code
            ' supplies a label. Otherwise the language string for the key is used, with the
            ' literal as its fallback text.
            If Not UserGetLabelDsc("LedgerCode", UserLabel) Then
                UserLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True in every view mode
            ' here, because none of the inner cases return. Any other result of the check gives
            ' False.
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                        Case ViewModeEnum.Details
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.Lookup
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("LedgerCode")
            ' An empty user tooltip counts as none, so user code cannot blank the tooltip out. The
            ' language string then applies.
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            Return UserToolTip
        End Get
    End Property
#End Region

#Region "LedgerCodeDsc"
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public Property LedgerCodeDsc As String
        Get
            ' Return the value from the model
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.LedgerCodeDsc
            ElseIf LKLedgerCodeViewModel IsNot Nothing Then
                Return LKLedgerCodeViewModel.GetValue(Of String)("LedgerCodeDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the description cannot be set to Nothing through this
            ' property. An empty string is still written to the model.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Get a copy of the current value
                Dim orig As String = ItemModel.LedgerCodeDsc
                ' Set the value of the model
                If ChangePropertyValue(ItemModel.LedgerCodeDsc, value, "LedgerCodeDsc") Then RaisePropertyChanged("LedgerCodeDsc")
                PropertyModified("LedgerCodeDsc", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCodeDsc_Label As String
        Get
            Dim UserLabel As String = ""
            If Not UserGetLabelDsc("LedgerCodeDsc", UserLabel) Then
                UserLabel = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property LedgerCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                        Case ViewModeEnum.Details
                            ' In Details mode an empty description hides the field. VB string
                            ' equality treats Nothing as equal to "", so a Nothing description
                            ' hides it too. Browse, Edit and Lookup fall through to the True
                            ' below.
                            If LedgerCodeDsc = "" Then Return False
                            Return True
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.Lookup
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCodeDsc_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("LedgerCodeDsc")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("LedgerCodeDsc_ToolTip", "Enter Ledger Code")
            Return UserToolTip
        End Get
    End Property
#End Region

#Region "LedgerCodeRef"
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public Property LedgerCodeRef As String
        Get
            ' Return the value from the model
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.LedgerCodeRef
            ElseIf LKLedgerCodeViewModel IsNot Nothing Then
                Return LKLedgerCodeViewModel.GetValue(Of String)("LedgerCodeRef")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Has the same guard as the description setter: Nothing is ignored and an empty string
            ' is accepted.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Get a copy of the current value
                Dim orig As String = ItemModel.LedgerCodeRef
                ' Set the value of the model
                If ChangePropertyValue(ItemModel.LedgerCodeRef, value, "LedgerCodeRef") Then RaisePropertyChanged("LedgerCodeRef")
                PropertyModified("LedgerCodeRef", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCodeRef_Label As String
        Get
            Dim UserLabel As String = ""
            If Not UserGetLabelDsc("LedgerCodeRef", UserLabel) Then
                UserLabel = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                        Case ViewModeEnum.Details
                            ' Details hides an empty or Nothing reference, just as the description
                            ' rule does; the other modes show it.
                            If LedgerCodeRef = "" Then Return False
                            Return True
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.Lookup
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCodeRef_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("LedgerCodeRef")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("LedgerCodeRef_ToolTip", "Enter Ledger Code Ref")
            Return UserToolTip
        End Get
    End Property
#End Region

#Region "LedgerCodeType"
    Public ReadOnly Property LedgerCodeType_Formatted As String
        Get
            ' Check user defined formattng
            Dim UserFormattedValue As String = ""
            ' A formatted value from user code wins outright. The numeric mapping below is only a
            ' default.
            If UserGetFormattedValue("LedgerCodeType", UserFormattedValue) Then
                Return UserFormattedValue
            End If
            ' Return default formatting of the value
            Select Case LedgerCodeType
                Case 10
                    Return "Asset"
                Case 60
                    Return "Income"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public Property LedgerCodeType As System.Nullable(Of Integer)
        Get
            ' Return the value from the model
            If Bootstrapper.IsDesignMode Then Return LedgerCodeModel.LedgerCodeTypeEnum.Asset
            If ItemModel IsNot Nothing Then
                Return ItemModel.LedgerCodeType
            ElseIf LKLedgerCodeViewModel IsNot Nothing Then
                Return LKLedgerCodeViewModel.GetValue(Of System.Nullable(Of Integer))("LedgerCodeType")
            Else
                ' Returns 0, not Nothing, when neither a model nor a lookup is present. That 0
                ' matters to the Details visibility rule below.
                Return 0
            End If
        End Get
        Set(value As System.Nullable(Of Integer))
            ' A Nothing type is ignored, so once the type is set it cannot be cleared through this
            ' property. Only value.Value reaches the model.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                ' Get a copy of the current value
                Dim orig As System.Nullable(Of Integer) = ItemModel.LedgerCodeType
                ' Set the value of the model
                If ChangePropertyValue(ItemModel.LedgerCodeType, value.Value, "LedgerCodeType") Then
                    RaisePropertyChanged("LedgerCodeType")
                    ' Raised together with LedgerCodeType so that bound formatted text refreshes
                    ' whenever the underlying number changes.
                    RaisePropertyChanged("LedgerCodeType_Formatted")
                End If
                PropertyModified("LedgerCodeType", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCodeType_Label As String
        Get
            Dim UserLabel As String = ""
            If Not UserGetLabelDsc("LedgerCodeType", UserLabel) Then
                UserLabel = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property LedgerCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                        Case ViewModeEnum.Details
                            ' A value of 0 hides the field in Details. A Nothing type makes the
                            ' comparison Nothing, which If treats as False, so a Nothing type
                            ' stays visible.
                            If LedgerCodeType = 0 Then Return False
                            Return True
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.Lookup
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCodeType_Asset_Visible As Boolean
        Get
            ' Controls each enum option on its own key. Unlike the field-level checks,
            ' Notspecified shows the option in every view mode.
            Select Case UserCodeCheckVisibility("LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LedgerCodeType_Income_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCodeType_Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCodeType_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("LedgerCodeType")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("LedgerCodeType_ToolTip", "Select the Balance sheet type for the Ledger Code")
            Return UserToolTip
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Takes the user-code abbreviation first. Otherwise, without a lookup view model it
    ''' abbreviates DisplayName, and with one it defers to the lookup's AbbrvDsc.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim UserAbbrv As String = GetAbbrv()
            If UserAbbrv = "" Then
                ' Code here to generate the property
                If LKViewModel Is Nothing Then
                    UserAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    UserAbbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return UserAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A non-empty user display name wins. An empty result drops through to the derived
            ' name.
            Dim UserDisplayName As String = GetDisplayName()
            If UserDisplayName = "" Then
                ' Code here to generate the Name
                If LKViewModel Is Nothing Then
                    ' A Nothing description is turned into an empty string so the check below can
                    ' replace it. For example, a new record with no description yet shows "Adding
                    ' New Record".
                    UserDisplayName = If(LedgerCodeDsc Is Nothing, "", LedgerCodeDsc)
                    If UserDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        UserDisplayName = "Adding New Record"
                    End If
                Else
                    UserDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return UserDisplayName
        End Get
    End Property

    ' Linked Tables
    Public ReadOnly Property LKLedgerCodeViewModel As LKLedgerCodeViewModel
        Get
            ' Exposes the base LKViewModel under the ledger-code lookup type. The field getters
            ' above use it as their fallback source.
            Return LKViewModel
        End Get
    End Property

#Region "Parent ViewModels"
    ' Note this property will only return a valid ViewModel at runtime (Not using the VS WPF Designer)
    Private Property ParentExtractViewModel As LedgerCodeViewModel

    ''' <summary>
    ''' This method is used to provide a reference to the parent View Model
    ''' </summary>
    ''' <param name="ParentExtractViewModel">The View Model interface for the Parent ViewModel</param>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' Stores the interface reference in a private property typed as LedgerCodeViewModel.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub
#End Region

End Class
