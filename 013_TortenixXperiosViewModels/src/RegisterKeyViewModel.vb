' Presents one register key record to the UI as bindable values, each with a localised label, a
' visibility flag and a tooltip. Getters read from the loaded ItemModel when there is one, and
' otherwise from the lookup view model. Setters write only into ItemModel and then call
' PropertyModified; there, setting Present to True clears AbsentReasonProvided, and
' UserCodeCheckVisibility hides that field while Present is True. GetItemAsync fills ItemModel
' through RegisterKeyProxy, and it must run before setters or SaveDataAsync have anything to act
' on. SaveDataAsync sends the model to the server and then calls UpdateLKDataAsync, which copies
' the change into the sync store and the console's lookup list.
Option Explicit On
Option Strict On
Option Infer On
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class RegisterKeyViewModel
    Inherits RecordCardBaseViewModel(Of RegisterKeyModel)

    '========================================================
    '== Standard variables/ properties for RegisterKeyViewModel ==
    <VSEditor("tblRegisterKey", "AbsentReasonProvided")>
    Public Property AbsentReasonProvided As Boolean
        Get
            ' In design mode a fixed value is returned at once, so the designer never needs
            ' ItemModel, a lookup or a proxy.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' ItemModel takes priority over the lookup, so once a full record is loaded the
                ' lookup copy of the field is never read.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AbsentReasonProvided
                End If
                If LKRegisterKeyViewModel IsNot Nothing Then
                    Return LKRegisterKeyViewModel.GetValue(Of Boolean)("AbsentReasonProvided")
                End If
                ' With neither source present, Nothing converts to False for a Boolean, so an
                ' unloaded view model reports False.
                Return Nothing
            End If
        End Get

        Set(ByVal value As Boolean)
            ' Without a loaded ItemModel the assignment is silently dropped, including when only a
            ' lookup backs this view model, and nothing is marked modified.
            If ItemModel Is Nothing Then Return
            ' The old value is read before ChangePropertyValue runs so that PropertyModified
            ' receives the value from before the edit.
            Dim OldValue As Boolean = ItemModel.AbsentReasonProvided
            ' PropertyChanged is raised only when the value really changed.
            If ChangePropertyValue(ItemModel.AbsentReasonProvided, value, "AbsentReasonProvided") = True Then RaisePropertyChanged("AbsentReasonProvided")

            ' PropertyModified is called on every assignment, even one that repeats the current
            ' value. For this name the override below adds nothing and goes straight to the base
            ' method.
            PropertyModified(Of Boolean)("AbsentReasonProvided", OldValue)
        End Set
    End Property
    Public ReadOnly Property AbsentReasonProvided_Label() As String
        Get
            Dim res As String = ""
            ' UserGetLabelDsc fills res by reference. A True result makes that text win, even over
            ' the language table.
            If UserGetLabelDsc("AbsentReasonProvided", res) = True Then Return res
            ' The first argument is the language key and the second is the English text used when
            ' the key has no entry.
            Return XperiosLanguage.GetLanguageString("AbsentReasonProvided", "Absent Reason Provided")
        End Get
    End Property
    Public ReadOnly Property AbsentReasonProvided_Visible() As Boolean
        Get
            ' Visibility is decided in two layers. The override further down returns Hide for this
            ' field while Present is True; otherwise it returns Notspecified, which lands on the
            ' branch below and shows the field.
            Select Case UserCodeCheckVisibility("AbsentReasonProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim _ViewMode As TortenixViewModelEnums.ViewModeEnum = ViewMode
                    Return True
                ' Any enum value other than the three named ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AbsentReasonProvided_ToolTip() As String
        Get
            ' A user-defined tooltip wins. An empty result, or Nothing (which VB string comparison
            ' treats as ""), falls back to the language table.
            Dim res As String = UserDefinedToolTip("AbsentReasonProvided")
            If res = "" Then res = XperiosLanguage.GetLanguageString("AbsentReasonProvided_ToolTip", "Enter Absent Reason Provided")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Chargeable uses the same read, write, label, visibility and tooltip pattern as
    ''' AbsentReasonProvided, with no extra rules in the overrides.
    ''' </summary>
    <VSEditor("tblRegisterKey", "Chargeable")>
    Public Property Chargeable As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Chargeable
                End If
                If LKRegisterKeyViewModel IsNot Nothing Then
                    Return LKRegisterKeyViewModel.GetValue(Of Boolean)("Chargeable")
                End If
                Return Nothing
            End If
        End Get

        Set(ByVal value As Boolean)
            If ItemModel Is Nothing Then Return
            Dim OldValue As Boolean = ItemModel.Chargeable
            ' Chargeable has no case in PropertyModified, so changing it affects no other field.
            If ChangePropertyValue(ItemModel.Chargeable, value, "Chargeable") = True Then RaisePropertyChanged("Chargeable")

            PropertyModified(Of Boolean)("Chargeable", OldValue)
        End Set
    End Property
    Public ReadOnly Property Chargeable_Label() As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("Chargeable", res) = True Then Return res
            Return XperiosLanguage.GetLanguageString("Chargeable", "Chargeable")
        End Get
    End Property
    Public ReadOnly Property Chargeable_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Chargeable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim _ViewMode As TortenixViewModelEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Chargeable_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("Chargeable")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Chargeable_ToolTip", "Enter Chargeable")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' The editor attribute carries a maximum length of 9; the setter itself does not check the
    ''' length.
    ''' </summary>
    <VSEditor("tblRegisterKey", "ColourHex", MaxLength:=9)>
    Public Property ColourHex As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ColourHex Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ColourHex
                End If
                If LKRegisterKeyViewModel IsNot Nothing Then
                    Return LKRegisterKeyViewModel.GetValue(Of String)("ColourHex")
                End If
                Return Nothing
            End If
        End Get

        Set(ByVal value As String)
            ' A Nothing value is rejected before anything else, so a binding that pushes null
            ' leaves the stored colour as it was, while an empty string is accepted.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.ColourHex
            If ChangePropertyValue(ItemModel.ColourHex, value, "ColourHex") = True Then RaisePropertyChanged("ColourHex")

            PropertyModified(Of String)("ColourHex", OldValue)
        End Set
    End Property
    Public ReadOnly Property ColourHex_Label() As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ColourHex", res) = True Then Return res
            Return XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
        End Get
    End Property
    Public ReadOnly Property ColourHex_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For string fields, the Notspecified case also depends on the view mode: in
                    ' Lookup mode an empty value hides the field, and in every other mode the
                    ' field shows.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup

                            ' For example, ColourHex "" gives False in Lookup mode and "#FF00FF00"
                            ' gives True. Nothing also compares equal to "", so a lookup row
                            ' without a colour hides the field too.
                            If ColourHex = "" Then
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
    Public ReadOnly Property ColourHex_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("ColourHex")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ColourHex_ToolTip", "Enter Colour Hex")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' ParentCanSelect follows the plain Boolean pattern, with no cross-field rules.
    ''' </summary>
    <VSEditor("tblRegisterKey", "ParentCanSelect")>
    Public Property ParentCanSelect As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ParentCanSelect
                End If
                If LKRegisterKeyViewModel IsNot Nothing Then
                    Return LKRegisterKeyViewModel.GetValue(Of Boolean)("ParentCanSelect")
                End If
                Return Nothing
            End If
        End Get

        Set(ByVal value As Boolean)
            If ItemModel Is Nothing Then Return
            Dim OldValue As Boolean = ItemModel.ParentCanSelect
            If ChangePropertyValue(ItemModel.ParentCanSelect, value, "ParentCanSelect") = True Then RaisePropertyChanged("ParentCanSelect")

            PropertyModified(Of Boolean)("ParentCanSelect", OldValue)
        End Set
    End Property
    Public ReadOnly Property ParentCanSelect_Label() As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ParentCanSelect", res) = True Then Return res
            Return XperiosLanguage.GetLanguageString("ParentCanSelect", "Parent Can Select")
        End Get
    End Property
    Public ReadOnly Property ParentCanSelect_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentCanSelect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim _ViewMode As TortenixViewModelEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ParentCanSelect_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("ParentCanSelect")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ParentCanSelect_ToolTip", "Enter Parent Can Select")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Present is the one field whose change cascades: PropertyModified clears AbsentReasonProvided
    ''' when Present becomes True.
    ''' </summary>
    <VSEditor("tblRegisterKey", "Present")>
    Public Property Present As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Present
                End If
                If LKRegisterKeyViewModel IsNot Nothing Then
                    Return LKRegisterKeyViewModel.GetValue(Of Boolean)("Present")
                End If
                Return Nothing
            End If
        End Get

        Set(ByVal value As Boolean)
            If ItemModel Is Nothing Then Return
            Dim OldValue As Boolean = ItemModel.Present
            ' This assignment leads into the PropertyModified override, which may in turn assign
            ' AbsentReasonProvided before the base records the change to Present.
            If ChangePropertyValue(ItemModel.Present, value, "Present") = True Then RaisePropertyChanged("Present")

            PropertyModified(Of Boolean)("Present", OldValue)
        End Set
    End Property
    Public ReadOnly Property Present_Label() As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("Present", res) = True Then Return res
            Return XperiosLanguage.GetLanguageString("Present", "Present")
        End Get
    End Property
    Public ReadOnly Property Present_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Present")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim _ViewMode As TortenixViewModelEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Present_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("Present")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Present_ToolTip", "Enter Present")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' RegisterKey is the record's identifier, and SetRecordID writes it through this setter.
    ''' </summary>
    <VSEditor("tblRegisterKey", "RegisterKey")>
    Public Property RegisterKey As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RegisterKey
                End If
                If LKRegisterKeyViewModel IsNot Nothing Then
                    ' The lookup view model exposes this key under the name "ID" rather than
                    ' "RegisterKey".
                    Return LKRegisterKeyViewModel.GetValue(Of Guid)("ID")
                End If
                Return Nothing
            End If
        End Get

        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then Return
            Dim OldValue As Guid = ItemModel.RegisterKey
            If ChangePropertyValue(ItemModel.RegisterKey, value, "RegisterKey") = True Then RaisePropertyChanged("RegisterKey")

            PropertyModified(Of Guid)("RegisterKey", OldValue)
        End Set
    End Property
    Public ReadOnly Property RegisterKey_Label() As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("RegisterKey", res) = True Then Return res
            Return XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim _ViewMode As TortenixViewModelEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RegisterKey_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("RegisterKey")
            If res = "" Then res = XperiosLanguage.GetLanguageString("RegisterKey_ToolTip", "Enter Register Key")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' RegisterKeyChar has a maximum length of 10 in the editor attribute. It shares ColourHex's
    ''' rejection of Nothing and its hiding of empty values in Lookup mode.
    ''' </summary>
    <VSEditor("tblRegisterKey", "RegisterKeyChar", MaxLength:=10)>
    Public Property RegisterKeyChar As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(RegisterKeyChar Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RegisterKeyChar
                End If
                If LKRegisterKeyViewModel IsNot Nothing Then
                    Return LKRegisterKeyViewModel.GetValue(Of String)("RegisterKeyChar")
                End If
                Return Nothing
            End If
        End Get

        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.RegisterKeyChar
            If ChangePropertyValue(ItemModel.RegisterKeyChar, value, "RegisterKeyChar") = True Then RaisePropertyChanged("RegisterKeyChar")

            PropertyModified(Of String)("RegisterKeyChar", OldValue)
        End Set
    End Property
    Public ReadOnly Property RegisterKeyChar_Label() As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("RegisterKeyChar", res) = True Then Return res
            Return XperiosLanguage.GetLanguageString("RegisterKeyChar", "Register Key Char")
        End Get
    End Property
    Public ReadOnly Property RegisterKeyChar_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyChar")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup

                            ' In Lookup mode an empty or Nothing character code hides the field;
                            ' any non-empty code shows it.
                            If RegisterKeyChar = "" Then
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
    Public ReadOnly Property RegisterKeyChar_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("RegisterKeyChar")
            If res = "" Then res = XperiosLanguage.GetLanguageString("RegisterKeyChar_ToolTip", "Enter Register Key Char")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' RegisterKeyDsc is the text that DisplayName falls back to when no lookup view model is
    ''' attached.
    ''' </summary>
    <VSEditor("tblRegisterKey", "RegisterKeyDsc", MaxLength:=50)>
    Public Property RegisterKeyDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(RegisterKeyDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RegisterKeyDsc
                End If
                If LKRegisterKeyViewModel IsNot Nothing Then
                    Return LKRegisterKeyViewModel.GetValue(Of String)("RegisterKeyDsc")
                End If
                Return Nothing
            End If
        End Get

        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.RegisterKeyDsc
            If ChangePropertyValue(ItemModel.RegisterKeyDsc, value, "RegisterKeyDsc") = True Then RaisePropertyChanged("RegisterKeyDsc")

            PropertyModified(Of String)("RegisterKeyDsc", OldValue)
        End Set
    End Property
    Public ReadOnly Property RegisterKeyDsc_Label() As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("RegisterKeyDsc", res) = True Then Return res
            ' The default caption "Register Key" is the same text as the RegisterKey label's
            ' default, so both fields show the same caption unless a user label or language entry
            ' differs.
            Return XperiosLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
        End Get
    End Property
    Public ReadOnly Property RegisterKeyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup

                            ' An empty description hides the field only in Lookup mode.
                            If RegisterKeyDsc = "" Then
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
    Public ReadOnly Property RegisterKeyDsc_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("RegisterKeyDsc")
            If res = "" Then res = XperiosLanguage.GetLanguageString("RegisterKeyDsc_ToolTip", "Enter Register Key")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The abbreviation is resolved in order: a user-supplied one from GetAbbrv, then the lookup's
    ''' AbbrvDsc, then an abbreviation built from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim res As String = GetAbbrv()
            If res = "" Then
                If LKViewModel Is Nothing Then
                    ' Without a lookup, DisplayName resolves to RegisterKeyDsc or the adding text,
                    ' and that string is what gets abbreviated.
                    res = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    res = LKViewModel.AbbrvDsc
                End If
            End If
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is tried first, and only an empty result moves on to the lookup name
            ' or the description.
            Dim res As String = GetDisplayName()
            If res = "" Then
                If LKViewModel Is Nothing Then
                    ' A Nothing description is turned into "", so the emptiness test below also
                    ' covers a missing value.
                    res = If(RegisterKeyDsc Is Nothing, "", RegisterKeyDsc)
                    If res = "" AndAlso ItemModel IsNot Nothing Then
                        ' For example, a new unsaved record with no description yet shows "Adding
                        ' New Record", while an existing record with no description shows "".
                        If ItemModel.IsAdded Then
                            res = "Adding New Record"
                        End If
                    End If
                Else
                    res = LKViewModel.DisplayName
                End If
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property LKRegisterKeyViewModel As LKRegisterKeyViewModel
        Get
            ' CType gives Nothing when LKViewModel is Nothing, and throws InvalidCastException if
            ' LKViewModel holds a different lookup type.
            Return CType(LKViewModel, LKRegisterKeyViewModel)
        End Get
    End Property
    ''' <summary>
    ''' Holds the view model passed to SetParentExtractViewModel, already cast to this class.
    ''' </summary>
    Private _ParentExtractViewModel As RegisterKeyViewModel
    Private Property ParentExtractViewModel As RegisterKeyViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As RegisterKeyViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property
#Region "Constructor Methods"
    ''' <summary>
    ''' The parameterless constructor skips the root and parent setup and does not call
    ''' InitialiseViewModel.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                       ByVal ParentViewModel As IUpdateableViewModel,
            ByVal Optional ComplexViewModel As Boolean = True)
        ' Root, parent and the complex flag are all set before InitialiseViewModel, so
        ' initialisation can rely on them.
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub
#End Region
#Region "Database Methods"
    ''' <summary>
    ''' This record has no lookup values to set, so success is reported without doing any work.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The argument must be a RegisterKeyViewModel or Nothing; any other implementation of the
        ' interface makes CType throw.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, RegisterKeyViewModel)
    End Sub
#End Region
#Region "Session Methods"
    ''' <summary>
    ''' There are no dependency lists to clear for this record type.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub
#End Region
#Region "Related Data Methods"
#End Region
#Region "Children Interface Methods"
#End Region
    '========================================================

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Writing through the property means the ID is dropped if no ItemModel is loaded, and when
        ' one is loaded the change raises PropertyChanged and passes through PropertyModified like
        ' a user edit.
        RegisterKey = ID
    End Sub

    '========================================================
    '== Pre-defined Standard Properties for RegisterKeyViewModel ==
    Public ReadOnly Property ColourHexResolved As String
        Get
            ' For example, ColourHex "#FF336699" is returned unchanged, while "" or Nothing (equal
            ' to "" under VB string comparison) gives "#FF000000".
            If ColourHex <> "" Then Return ColourHex
            Return "#FF000000"
        End Get
    End Property
    '========================================================

    '========================================================
    '== Pre-defined Standard Methods for RegisterKeyViewModel ==
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional ByVal SetModified As Boolean = True)
        ' User code can be added here ...
        Select Case PropertyName
            ' This cascade runs after the Present setter has already stored the new value, so
            ' Present here reads the new state.
            Case "Present"
                If Present = True Then
                    ' The assignment goes through the AbsentReasonProvided setter. That raises its
                    ' own PropertyModified, which is handled completely before the base call for
                    ' Present below.
                    AbsentReasonProvided = False
                Else
                    ' When Present becomes False the stored AbsentReasonProvided value is kept,
                    ' but its visibility rule changes, so only the visibility notification is
                    ' needed for the UI to show the field again.
                    RaisePropertyChanged("AbsentReasonProvided_Visible")
                End If
        End Select
        ' The base method runs last, after any dependent field has been updated.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub
    '========================================================

    '========================================================
    '== Pre-defined Standard Visiblity Checks for RegisterKeyViewModel ==
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "AbsentReasonProvided"
                ' Hide here overrides the field's own visibility getter; Notspecified lets that
                ' getter decide, and for this field it then returns True.
                If Present = True Then Return TortenixCoreEnums.CheckVisibilityEnum.Hide Else Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select

        ' Every other property name is left to the base class's rules.
        Return MyBase.UserCodeCheckVisibility(PropertyName)
    End Function
    '========================================================

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload loads by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overloads Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim IsUpdateRequired As Boolean
        ' The mask is kept on the instance, so later loading steps can read the mask for this
        ' request.
        Me.IncludeDependantsMask = IncludeDependantsMask
        IsUpdateRequired = Await UpdateRequiredAsync()
        ' When UpdateRequiredAsync says no reload is needed, a new empty reply is returned and
        ' ItemModel is left as it is.
        If Not IsUpdateRequired Then
            Return New ServerReplyContext
        End If
        Dim RecvVM As Boolean
        RecvVM = Await LoadLookupsAsync()
        ' LoadLookupsAsync in this class always returns True, so LookupsLoaded ends up True here.
        LookupsLoaded = RecvVM
        BeforeGetItem()
        Dim se As ServerModelReplyContext(Of RegisterKeyModel)
        ' A fresh proxy is created for the fetch; UseMaster is passed through from the view model.
        se = Await New RegisterKeyProxy(UseMaster, False).GetRegisterKeyModelAsync(Me.ID)
        If se.Success = True Then
            ' A successful call that returns no model is turned into a failure carrying a
            ' not-found message, so callers only need to check Success.
            If se.Model Is Nothing Then
                se.ResultInformation = ""
                se.Success = False
                se.ErrorContext = New ErrorContext("RegisterKey with ID " & Me.ID.ToString & " not found")
                Return se.ToServerReplyContext
            End If
            ' ItemModel is replaced only on success, so after a failed fetch the previous record
            ' stays in place.
            ItemModel = se.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Modified is cleared last, so that loading the record and its linked tables is not
            ' counted as a user edit.
            Me.Modified = False
        End If
        Return se.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' When a lookup is already attached, the call returns an empty reply without going to the
        ' server.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        'New since we want a different connection and command as we may be working with LoadLookupsAsync()
        Dim sLK As ServerLKModelReplyContext(Of LKRegisterKeyModel)
        ' The Using block disposes the proxy as soon as the lookup item has been read.
        Using newPA As New RegisterKeyProxy(UseMaster, False)
            sLK = Await newPA.RegisterKeyLookupItemAsync(ID)
        End Using
        If sLK.Success = True Then
            ' Only a successful reply attaches a lookup, and from then on the property getters can
            ' fall back to it.
            LKViewModel = New LKRegisterKeyViewModel With {.LKRegisterKeyModel = sLK.Model}
            Await LoadLookupsAsync()
        End If
        ' The lookup reply is returned as is, whether or not it succeeded.
        Return sLK
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' RegisterKey has no linked tables, so an already completed empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' ItemModel must be loaded before saving, because its change state is read without a null
    ''' check.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim se As ServerReplyContext
        Dim sdp As RegisterKeyProxy
        ' Perform any on before modification code
        se = Await BeforeUpdateProcessUserCodeAsync()
        If se.Success Then
            sdp = New RegisterKeyProxy(UseMaster, False)
            ' The server update runs only for an added, modified or deleted model; an unchanged
            ' model goes straight to the after-process step.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                'User Code can be added before BeforeUpdateUserCodeAsync()
                se = Await BeforeUpdateUserCodeAsync()
                ' Each update adds one stage and one unit of progress, so progress reporting can
                ' count completed updates.
                UpdateStages += 1.0
                se = Await sdp.UpdateRegisterKeyModelAsync(ItemModel)
                UpdateProgress += 1.0
                If se.Success Then
                    ' Perform any on after modification code
                    se = Await AfterUpdateUserCodeAsync()
                    If se.Success Then
                        ' Modified is cleared only after both the server update and the
                        ' after-update user code have succeeded.
                        Modified = False
                        Dim LockVM As LKRegisterKeyViewModelCollection = Nothing
                        ' The console's lookup collection is used only when it holds register
                        ' keys; otherwise LockVM stays Nothing and only the sync store is updated.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKRegisterKeyViewModelCollection Then
                            LockVM = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKRegisterKeyViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(sdp, LockVM)
                        If LockVM IsNot Nothing Then LockVM.RefreshLookupList()
                        RaisePropertyChanged("LKViewModel")
                        ' Changes are accepted last, after the lookup list and the sync store have
                        ' been updated from this model.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' This runs after a successful update, and also when nothing needed saving.
            If se.Success Then
                ' any processes to run after the model has been processed
                se = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return se
    End Function

    Public Async Function UpdateLKDataAsync(ByVal RegisterKeyProxy As RegisterKeyProxy, ByVal LKRegisterKeyViewModelCollection As LKRegisterKeyViewModelCollection) As Task
        ' Added or modified records are copied into the sync store and the lookup list; deleted
        ' ones are removed from both; any other state does nothing.
        If ItemModel.WasAddedOrModified Then
            'Do we need to create a new item in the LKViewModel
            Dim LKModel As New RegisterKeyModel With {.RegisterKey = RegisterKey, .RegisterKeyDsc = RegisterKeyDsc, .RegisterKeyChar = RegisterKeyChar, .Present = Present, .Chargeable = Chargeable, .ColourHex = ColourHex, .ParentCanSelect = ParentCanSelect}
            ' Archive and AbsentReasonProvided are set after the initialiser, but they end up in
            ' the same model that is sent to the sync store.
            LKModel.Archive = Archive
            LKModel.AbsentReasonProvided = AbsentReasonProvided
            'Check LKModel does exist in SQL, especially when we are in a different environment.
            Await RegisterKeyProxy.UpdateRegisterKeyToSyncAsync(True, LKModel)
            ' we now need to read back the complete LK record just in case there are values in other tables we need
            If LKRegisterKeyViewModelCollection IsNot Nothing Then
                ' The lookup row is read back from the server instead of being built locally, so
                ' that it includes every lookup field.
                Dim sLK As ServerLKModelReplyContext(Of LKRegisterKeyModel) = Await RegisterKeyProxy.RegisterKeyLookupItemAsync(RegisterKey)
                If sLK.Success AndAlso sLK.Model IsNot Nothing Then
                    Dim LKItemModel As LKRegisterKeyModel = sLK.Model
                    If ItemModel.WasAdded Then
                        ' A new record is added to the list and made the current lookup, but only
                        ' when the list exists.
                        If LKRegisterKeyViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim newVM As New LKRegisterKeyViewModel With {.LKRegisterKeyModel = LKItemModel}
                        LKRegisterKeyViewModelCollection.VMLK.Add(newVM)
                        Await LKRegisterKeyViewModelCollection.SetCurrentLKViewModelAsync(newVM)
                    Else
                        If LKRegisterKeyViewModelCollection Is Nothing OrElse LKRegisterKeyViewModelCollection.VMLK Is Nothing Then Exit Function
                        ' For an edited record, the lookup entry with the same key is found and
                        ' given the new model in place; if no entry matches, nothing in the list
                        ' changes.
                        Dim si As LKRegisterKeyViewModel = LKRegisterKeyViewModelCollection.VMLK.Where(Function(x) x.ID = RegisterKey).FirstOrDefault
                        If si Is Nothing Then Exit Function
                        si.LKRegisterKeyModel = LKItemModel
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim LKVM As LKRegisterKeyViewModel = Nothing
            ' For a deleted record, its lookup entry is removed from the list before the delete
            ' goes to the sync store.
            If LKRegisterKeyViewModelCollection IsNot Nothing Then
                LKVM = LKRegisterKeyViewModelCollection.VMLK.Where(Function(x) x.ID = RegisterKey).FirstOrDefault
                If LKVM IsNot Nothing Then
                    Dim LKModel As LKRegisterKeyModel = LKVM.LKRegisterKeyModel
                    LKRegisterKeyViewModelCollection.VMLK.Remove(LKVM)
                    ' If the filtered list is now empty, the current lookup is cleared; otherwise
                    ' the selection is reset to index -1.
                    If LKRegisterKeyViewModelCollection.VMFilteredLK.Count = 0 Then
                        Await LKRegisterKeyViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        Await LKRegisterKeyViewModelCollection.SetSelectedAsync(-1)
                    End If
                End If
            End If
            ' The sync-store delete runs whether or not a lookup collection was supplied.
            Await RegisterKeyProxy.DeleteRegisterKeyToSyncAsync(True, RegisterKey)
        End If
    End Function
    ''' <summary>
    ''' Does the same sync-store add, modify or delete as the overload above, but leaves every
    ''' lookup list untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(RegisterKeyProxy As RegisterKeyProxy) As Task
        If ItemModel.WasAddedOrModified Then
            'Do we need to create a new item in the LKViewModel
            Dim LKModel As New RegisterKeyModel With {.RegisterKey = RegisterKey, .RegisterKeyDsc = RegisterKeyDsc, .RegisterKeyChar = RegisterKeyChar, .Present = Present, .Chargeable = Chargeable, .ColourHex = ColourHex, .ParentCanSelect = ParentCanSelect}
            LKModel.Archive = Archive
            LKModel.AbsentReasonProvided = AbsentReasonProvided
            'Check LKModel does exist in SQL, especially when we are in a different environment.
            Await RegisterKeyProxy.UpdateRegisterKeyToSyncAsync(True, LKModel)
        ElseIf ItemModel.WasDeleted Then
            'RegisterKey has been deleted.
            Await RegisterKeyProxy.DeleteRegisterKeyToSyncAsync(True, RegisterKey)
        Else
            'RegisterKey has not been added, modified or deleted
        End If
    End Function
#Region "Standard Methods"
    ''' <summary>
    ''' There are no lookups to load for this record, so they are marked loaded and success is
    ''' returned at once.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region
    '========================================================
End Class
