' Binds one VisionObservationSection record to the UI. Each column property reads from the loaded
' ItemModel, falls back to the lookup view model held in LKViewModel, and writes only through
' ItemModel with change tracking. Companion _Label, _Visible and _ToolTip properties let user code
' override captions, visibility and hints before falling back to localized defaults. GetItemAsync
' loads lookups, fetches the record through VisionObservationSectionProxy and clears Modified.
' SaveDataAsync wraps the proxy update in user-code hooks and then calls UpdateLKDataAsync, which
' pushes a sync copy and keeps the console's lookup list in step.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class VisionObservationSectionViewModel
    Inherits RecordCardBaseViewModel(Of VisionObservationSectionModel)

    Private m_VisionObservation_VisionObservationLK As LKVisionObservationViewModel

#Region " TableModel bindings "

#Region " ColourHex Property "
    ''' <summary>
    ''' The attribute names the table and column this property edits and caps the text at 7
    ''' characters.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "ColourHex", MaxLength:=7)>
    Public Property ColourHex As String
        Get
            ' Read order: a design-mode sample, then the full record, then the lookup model when
            ' only a lookup item was loaded (see GetLookupItemAsync). With neither, the getter
            ' returns Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(ColourHex Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ColourHex
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                Return LKVisionObservationSectionViewModel.GetValue(Of String)("ColourHex")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)

            ' A Nothing value is ignored rather than stored, so this setter cannot null the
            ' column. An empty string still passes through.
            If Value Is Nothing Then Exit Property
            ' Writes need a loaded record. An instance backed only by a lookup model is read-only
            ' here.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            ' OldValue is captured before ChangePropertyValue may replace the model value, so
            ' PropertyModified receives the prior value.
            Dim OldValue As String = ItemModel.ColourHex
            If ChangePropertyValue(ItemModel.ColourHex, Value, "ColourHex") Then
                RaisePropertyChanged("ColourHex")
            End If
            ' PropertyModified runs even when ChangePropertyValue reports no change. Only the
            ' PropertyChanged notification depends on that result.
            Me.PropertyModified("ColourHex", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim UserValue As String = ""
            ' UserGetLabelDsc fills UserValue and returns True when user code supplies a caption.
            ' Otherwise the localized "ColourHex" string is used, defaulting to "Colour Hex".
            If UserGetLabelDsc("ColourHex", UserValue) = False Then
                Return XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            Else
                Return UserValue
            End If

        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            ' Visibility mapping: Hide gives False and Show gives True. Notspecified shows the
            ' field unless the view is Simple and the value is empty.
            Select Case UserCodeCheckVisibility("ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
                        ' VB string equality treats Nothing as "", so in Simple mode both Nothing
                        ' and "" hide the field, while a value such as "#FF0000" shows it.
                        If ColourHex = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any other enum value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ColourHex_ToolTip As String
        Get
            ' A user-defined tooltip wins. An empty or Nothing result falls through to the
            ' localized default, because Nothing = "" is True in VB.
            Dim res As String = UserDefinedToolTip("ColourHex")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("ColourHex_ToolTip", "Enter Colour Hex")
            End If
            Return res
        End Get
    End Property
#End Region

#Region " SectionExplanation Property "
    ''' <summary>
    ''' Free-text column with a 4000-character cap, on the same table as the other bindings.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "SectionExplanation", MaxLength:=4000)>
    Public Property SectionExplanation As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SectionExplanation Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SectionExplanation
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                Return LKVisionObservationSectionViewModel.GetValue(Of String)("SectionExplanation")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)

            ' As with ColourHex, a Nothing value leaves the stored explanation unchanged.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim OldValue As String = ItemModel.SectionExplanation
            If ChangePropertyValue(ItemModel.SectionExplanation, Value, "SectionExplanation") Then
                RaisePropertyChanged("SectionExplanation")
            End If
            Me.PropertyModified("SectionExplanation", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SectionExplanation_Label As String
        Get
            Dim UserValue As String = ""
            If UserGetLabelDsc("SectionExplanation", UserValue) = False Then
                Return XperiosLanguage.GetLanguageString("SectionExplanation", "Section Explanation")
            Else
                Return UserValue
            End If

        End Get
    End Property

    Public ReadOnly Property SectionExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SectionExplanation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
                        ' An explanation that is empty or Nothing is hidden in Simple view. Every
                        ' other view mode shows it.
                        If SectionExplanation = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SectionExplanation_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("SectionExplanation")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("SectionExplanation_ToolTip", "Enter Section Explanation")
            End If
            Return res
        End Get
    End Property
#End Region

#Region " VisionObservation Property "
    ''' <summary>
    ''' Reference to the parent vision observation. Its description is exposed through
    ''' VisionObservation_VisionObservationDsc.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "VisionObservation")>
    Public Property VisionObservation As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservation
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                Return LKVisionObservationSectionViewModel.GetValue(Of Guid)("VisionObservation")
            End If
            ' For a Guid property, returning Nothing yields the Guid default value rather than a
            ' null reference.
            Return Nothing
        End Get
        Set(ByVal Value As Guid)
            ' Guid is a value type, so there is no Nothing check. Only a missing ItemModel stops
            ' the write.
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As Guid = ItemModel.VisionObservation
            If ChangePropertyValue(ItemModel.VisionObservation, Value, "VisionObservation") Then
                RaisePropertyChanged("VisionObservation")
                ' The linked-lookup property is also notified, so bindings that resolve the
                ' observation from this key refresh.
                RaisePropertyChanged("VisionObservation_VisionObservationLK")
            End If
            Me.PropertyModified("VisionObservation", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property VisionObservation_Label As String
        Get
            Dim UserValue As String = ""
            If UserGetLabelDsc("VisionObservation", UserValue) = False Then
                Return XperiosLanguage.GetLanguageString("VisionObservation", "Vision Observation")
            Else
                Return UserValue
            End If

        End Get
    End Property

    Public ReadOnly Property VisionObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Guid has no empty-text case, so Notspecified shows the field in every view
                    ' mode.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservation_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VisionObservation")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("VisionObservation_ToolTip", "Enter Vision Observation")
            End If
            Return res
        End Get
    End Property
#End Region

#Region " VisionObservationSection Property "
    ''' <summary>
    ''' This is the record's own key. SetRecordID writes through this setter.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "VisionObservationSection")>
    Public Property VisionObservationSection As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationSection
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                ' The lookup model exposes the key under "ID", not under the column name used by
                ' ItemModel.
                Return LKVisionObservationSectionViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Guid)
            ' With no loaded record, SetRecordID has no effect as well.
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As Guid = ItemModel.VisionObservationSection
            If ChangePropertyValue(ItemModel.VisionObservationSection, Value, "VisionObservationSection") Then
                RaisePropertyChanged("VisionObservationSection")
            End If
            ' Called unconditionally, like the other setters, with the key held before the write.
            Me.PropertyModified("VisionObservationSection", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property VisionObservationSection_Label As String
        Get
            Dim UserValue As String = ""
            If UserGetLabelDsc("VisionObservationSection", UserValue) = False Then
                Return XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            Else
                Return UserValue
            End If

        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection")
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

    Public ReadOnly Property VisionObservationSection_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VisionObservationSection")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("VisionObservationSection_ToolTip", "Enter Vision Observation Section")
            End If
            Return res
        End Get
    End Property
#End Region

#Region " VisionObservationSectionDsc Property "
    ''' <summary>
    ''' Description column, capped at 100 characters. DisplayName falls back to it.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "VisionObservationSectionDsc", MaxLength:=100)>
    Public Property VisionObservationSectionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionObservationSectionDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationSectionDsc
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                Return LKVisionObservationSectionViewModel.GetValue(Of String)("VisionObservationSectionDsc")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)

            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim OldValue As String = ItemModel.VisionObservationSectionDsc
            If ChangePropertyValue(ItemModel.VisionObservationSectionDsc, Value, "VisionObservationSectionDsc") Then
                RaisePropertyChanged("VisionObservationSectionDsc")
            End If
            Me.PropertyModified("VisionObservationSectionDsc", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property VisionObservationSectionDsc_Label As String
        Get
            Dim UserValue As String = ""
            If UserGetLabelDsc("VisionObservationSectionDsc", UserValue) = False Then
                Return XperiosLanguage.GetLanguageString("VisionObservationSectionDsc", "Vision Observation Section")
            Else
                Return UserValue
            End If

        End Get
    End Property

    Public ReadOnly Property VisionObservationSectionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
                        ' An empty or Nothing description is hidden in Simple view.
                        If VisionObservationSectionDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationSectionDsc_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VisionObservationSectionDsc")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("VisionObservationSectionDsc_ToolTip", "Enter Vision Observation Section")
            End If
            Return res
        End Get
    End Property
#End Region

#Region " VisionObservationSectionNo Property "
    <VSEditor("tblVisionObservationSection", "VisionObservationSectionNo")>
    Public Property VisionObservationSectionNo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Byte column, so the range is 0 to 255. Design mode shows 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationSectionNo
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                Return LKVisionObservationSectionViewModel.GetValue(Of Byte)("VisionObservationSectionNo")
            End If
            ' Returning Nothing from a Byte property yields 0.
            Return Nothing
        End Get
        Set(ByVal Value As Byte)
            ' The value type needs no Nothing check. The write is skipped only when no record is
            ' loaded.
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As Byte = ItemModel.VisionObservationSectionNo
            If ChangePropertyValue(ItemModel.VisionObservationSectionNo, Value, "VisionObservationSectionNo") Then
                RaisePropertyChanged("VisionObservationSectionNo")
            End If
            Me.PropertyModified("VisionObservationSectionNo", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property VisionObservationSectionNo_Label As String
        Get
            Dim UserValue As String = ""
            If UserGetLabelDsc("VisionObservationSectionNo", UserValue) = False Then
                Return XperiosLanguage.GetLanguageString("VisionObservationSectionNo", "Vision Observation Section No")
            Else
                Return UserValue
            End If

        End Get
    End Property

    Public ReadOnly Property VisionObservationSectionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionNo")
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

    Public ReadOnly Property VisionObservationSectionNo_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VisionObservationSectionNo")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("VisionObservationSectionNo_ToolTip", "Enter Vision Observation Section No")
            End If
            Return res
        End Get
    End Property
#End Region

#End Region

    ''' <summary>
    ''' Abbreviation used in the UI. Design mode always shows "AB".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                ' Order: a user-code abbreviation first, then the lookup view model's
                ' abbreviation, and otherwise one derived from DisplayName by
                ' CoreFunctions.GetAbbreviation.
                Dim res As String = GetAbbrv()
                If res = "" Then
                    If Me.LKViewModel Is Nothing Then
                        res = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        res = LKViewModel.AbbrvDsc
                    End If
                End If
                Return res
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName gives user code the first say. An empty result falls back to the
            ' lookup model's name, or to the description when no lookup model exists.
            Dim Res As String = GetDisplayName()
            If Res = "" Then
                If Me.LKViewModel Is Nothing Then
                    ' Nothing is normalised to "" so the following empty check and the returned
                    ' caption never carry Nothing.
                    Res = If(VisionObservationSectionDsc Is Nothing, "", VisionObservationSectionDsc)
                    ' A new record with no description yet is captioned "Adding New Record". An
                    ' existing record with an empty description returns "".
                    If Res = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded = True Then Res = "Adding New Record"
                Else
                    Res = LKViewModel.DisplayName
                End If
            End If
            Return Res
        End Get
    End Property

    Public ReadOnly Property LKVisionObservationSectionViewModel As LKVisionObservationSectionViewModel
        Get
            ' Typed view of the inherited LKViewModel. The getters above use it as their fallback
            ' source.
            Return Me.LKViewModel
        End Get
    End Property

#Region " Constructors "

    Private Property ParentExtractViewModel As VisionObservationSectionViewModel

    Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Sets root, parent and complexity before InitialiseViewModel, so initialisation runs with
    ''' those three values already in place.
    ''' </summary>
    Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Keeps the extract-parent reference in the private ParentExtractViewModel property.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub
#End Region

    ''' <summary>
    ''' Intentionally empty: this view model keeps no dependency lists to reset.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the VisionObservationSection setter, so change tracking and
        ' PropertyModified apply to the key as well.
        Me.VisionObservationSection = ID
    End Sub

#Region " LK Lists for References "
    ''' <summary>
    ''' Full observation lookup list, filled by LoadLookupsAsync. It stays Nothing until lookups are
    ''' loaded.
    ''' </summary>
    Public Property VisionObservationLK As List(Of LKVisionObservationViewModel)
    Public ReadOnly Property AvailableVisionObservationLK As List(Of LKVisionObservationViewModel)
        Get
            ' Before lookups load this returns Nothing. Afterwards it returns the entries that
            ' FilterLookup keeps for the "VisionObservation" field.
            If VisionObservationLK IsNot Nothing Then
                Return FilterLookup(Of LKVisionObservationViewModel)("VisionObservation", VisionObservationLK)
            End If
            Return Nothing
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Read-only description of the linked observation, taken from the resolved lookup entry rather
    ''' than from this record's table.
    ''' </summary>
    <VSEditor("tblVisionObservation", "VisionObservationDsc", MaxLength:=100)>
    Public ReadOnly Property VisionObservation_VisionObservationDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionObservationDsc Value)"
            Else
                ' The null-conditional returns Nothing when no lookup entry is resolved for the
                ' current key.
                Return VisionObservation_VisionObservationLK?.VisionObservationDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservation_VisionObservationDsc_Label As String
        Get
            Dim ResValue As String = ""
            If UserGetLabelDsc("VisionObservation_VisionObservationDsc", ResValue) = False Then
                Return XperiosLanguage.GetLanguageString("VisionObservationDsc", "Vision Observation")
            Else
                Return ResValue
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservation_VisionObservationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservation_VisionObservationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
                        ' When the linked entry is unresolved, the Nothing result compares equal
                        ' to "", so the field is hidden in Simple view.
                        If VisionObservation_VisionObservationDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the shared "Archive" language key unless user code overrides it.
    ''' </summary>
    Public ReadOnly Property VisionObservation_Archive_Label As String
        Get
            Dim ResValue As String = ""
            If UserGetLabelDsc("VisionObservation_Archive", ResValue) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return ResValue
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservation_Archive_Visible As Boolean
        Get
            ' Same mapping as the other _Visible properties, through a local result. Notspecified
            ' always shows the field.
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("VisionObservation_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    res = True

                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property


#Region " API "

    ''' <summary>
    ''' Stores the requested ID first, because the parameterless overload fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is kept on the instance for the rest of the load to read.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports no update is needed, nothing is fetched and a fresh
        ' ServerReplyContext is returned.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' Lookups are loaded before BeforeGetItem and the fetch. LoadLookupsAsync returns True, so
        ' LookupsLoaded ends up True either way.
        LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        ' Fetches the full record by Me.ID through a new proxy that honours UseMaster.
        Dim repctx As ServerModelReplyContext(Of VisionObservationSectionModel) = Await New VisionObservationSectionProxy(Me.UseMaster, False).GetVisionObservationSectionModelAsync(Me.ID)
        If repctx.Success Then
            ' A successful reply with no model is turned into a failure carrying a "not found"
            ' error, so callers see one failure path.
            If repctx.Model Is Nothing Then
                repctx.ResultInformation = ""
                repctx.Success = False
                repctx.ErrorContext = New ErrorContext($"VisionObservationSection with ID {Me.ID} not found", "", "")
                Return repctx.ToServerReplyContext
            End If
            ' ItemModel is assigned before linked tables and AfterGetItemAsync run, because both
            ' work against the loaded record.
            Me.ItemModel = repctx.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Modified is cleared last, so changes made while loading and in the after-get hook do
            ' not leave the record marked dirty.
            Modified = False
        End If

        Return repctx.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Loads only the lightweight lookup item. The property getters then read from it while
    ''' ItemModel stays Nothing.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' When a lookup view model already exists, nothing is fetched and an empty reply is
        ' returned.
        If LKViewModel Is Nothing Then
            ' The Using block disposes this proxy once the reply has been returned.
            Using Proxy As New VisionObservationSectionProxy(UseMaster, False)
                Dim repctx As ServerLKModelReplyContext(Of LKVisionObservationSectionModel) = Await Proxy.VisionObservationSectionLookupItemAsync(Me.ID)
                If repctx.Success = True Then
                    ' On failure LKViewModel stays Nothing, so a later call tries the fetch again.
                    LKViewModel = New LKVisionObservationSectionViewModel With {
                        .LKVisionObservationSectionModel = repctx.Model
                    }
                    ' Observation lookups are loaded as well, so the linked description can
                    ' resolve for the lookup-only view.
                    Await LoadLookupsAsync()
                End If
                Return repctx
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' This record has no linked child tables, so the method returns an empty reply straight away.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Flow: a user-code gate, then the proxy update, after-update hooks, lookup sync and finally
    ''' the after-process hook.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' A failed pre-process hook skips the update entirely and is returned as the result.
        Dim ReplyContext As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

        If ReplyContext.Success Then

            Dim Proxy As New VisionObservationSectionProxy(UseMaster, False)

            ' An unchanged record skips the server call. The earlier successful reply still
            ' reaches AfterUpdateProcessUserCodeAsync.
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                ReplyContext = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages and UpdateProgress count the steps of this save.
                UpdateStages += 1

                ' The update call sends added, modified and deleted states alike, since the
                ' surrounding check admits all three.
                ReplyContext = Await Proxy.UpdateVisionObservationSectionModelAsync(ItemModel)
                UpdateProgress += 1


                ' The after-update hook runs only when the server update succeeded.
                If ReplyContext.Success Then
                    ReplyContext = Await AfterUpdateUserCodeAsync()
                End If

                If ReplyContext.Success Then

                    ' Modified is cleared before the lookup sync, while ItemModel's change flags
                    ' are left for UpdateLKDataAsync to read.
                    Modified = False

                    Dim vm As LKVisionObservationSectionViewModelCollection = Nothing
                    ' The console's current lookup collection is used only when it is this
                    ' entity's collection type. Otherwise vm stays Nothing and only the server
                    ' sync happens.
                    If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKVisionObservationSectionViewModelCollection Then
                        vm = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                    End If

                    ' Runs while the WasAdded, WasModified and WasDeleted flags are still in
                    ' place, before AcceptAllChanges below.
                    Await UpdateLKDataAsync(Proxy, vm)

                    ' Re-applies the list's filtering so an added, renamed or removed entry shows
                    ' correctly.
                    If vm IsNot Nothing Then vm.RefreshLookupList()

                    RaisePropertyChanged("LKViewModel")
                    ' Changes are accepted last, after every step that inspects the record's
                    ' change state.
                    ItemModel.AcceptAllChanges()
                End If
            End If
        End If

        If ReplyContext.Success Then
            Return Await AfterUpdateProcessUserCodeAsync()
        End If

        Return ReplyContext
    End Function

#End Region


#Region " LK Table Funtions "

    ''' <summary>
    ''' Pushes a sync copy of the saved record, then mirrors the change into the given lookup
    ''' collection: add and select, replace the model, or remove.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal VisionObservationSectionProxy As VisionObservationSectionProxy, ByVal LKVisionObservationSectionViewModelCollection As LKVisionObservationSectionViewModelCollection) As Task
        ' An added or modified record is sent as a new model built from this view model's getters,
        ' so it carries ItemModel's current values.
        If ItemModel.WasAddedOrModified Then
            Dim repctx As ServerReplyContext = Await VisionObservationSectionProxy.UpdateVisionObservationSectionToSyncAsync(True, New VisionObservationSectionModel With {
                        .VisionObservationSection = VisionObservationSection,
                        .VisionObservationSectionDsc = VisionObservationSectionDsc,
                        .VisionObservationSectionNo = VisionObservationSectionNo,
                        .VisionObservation = VisionObservation,
                        .SectionExplanation = SectionExplanation,
                        .ColourHex = ColourHex,
                        .Archive = Archive
                    })
            ' A Nothing collection means only the server sync is done.
            If LKVisionObservationSectionViewModelCollection IsNot Nothing Then
                ' The saved row is re-read as a lookup model so the list shows server-side values.
                Dim repctxlk As ServerLKModelReplyContext(Of LKVisionObservationSectionModel) = Await VisionObservationSectionProxy.VisionObservationSectionLookupItemAsync(VisionObservationSection)
                If repctxlk.Success AndAlso repctxlk.Model IsNot Nothing Then
                    Dim lkmodel As LKVisionObservationSectionModel = repctxlk.Model
                    ' For a new record, the entry is appended and made current, so the console
                    ' selects the record just saved.
                    If ItemModel.WasAdded Then
                        If LKVisionObservationSectionViewModelCollection.VMLK IsNot Nothing Then
                            Dim LKVisionObservationSection As New LKVisionObservationSectionViewModel With {.LKVisionObservationSectionModel = lkmodel}
                            LKVisionObservationSectionViewModelCollection.VMLK.Add(LKVisionObservationSection)
                            Await LKVisionObservationSectionViewModelCollection.SetCurrentLKViewModelAsync(LKVisionObservationSection)
                        End If
                    ElseIf LKVisionObservationSectionViewModelCollection IsNot Nothing AndAlso LKVisionObservationSectionViewModelCollection.VMLK IsNot Nothing Then
                        ' For a modified record, the matching entry is located by key and its
                        ' model swapped in place. No match means no list change.
                        Dim item As LKVisionObservationSectionViewModel = LKVisionObservationSectionViewModelCollection.VMLK.Where(Function(x) x.ID = VisionObservationSection).FirstOrDefault
                        If item IsNot Nothing Then item.LKVisionObservationSectionModel = lkmodel
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' For a deleted record, the lookup entry is removed from the list first and the delete
            ' is synced to the server afterwards.
            Dim lkvm As LKVisionObservationSectionViewModel = Nothing
            If LKVisionObservationSectionViewModelCollection IsNot Nothing Then
                lkvm = LKVisionObservationSectionViewModelCollection.VMLK.Where(Function(x) x.ID = VisionObservationSection).FirstOrDefault()
                Dim lkmodel As LKVisionObservationSectionModel = lkvm.LKVisionObservationSectionModel
                LKVisionObservationSectionViewModelCollection.VMLK.Remove(lkvm)
                ' With no entries left after filtering the selection is cleared; otherwise the
                ' selection is reset to index -1.
                If LKVisionObservationSectionViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKVisionObservationSectionViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKVisionObservationSectionViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The delete sync runs whether or not a collection was supplied.
            Dim repctx As ServerReplyContext = Await VisionObservationSectionProxy.DeleteVisionObservationSectionToSyncAsync(True, VisionObservationSection)
        End If
    End Function

    ''' <summary>
    ''' Overload that only syncs to the server and leaves any lookup list untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal VisionObservationSectionProxy As VisionObservationSectionProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim repctx As ServerReplyContext = Await VisionObservationSectionProxy.UpdateVisionObservationSectionToSyncAsync(True, New VisionObservationSectionModel With {
                        .VisionObservationSection = VisionObservationSection,
                        .VisionObservationSectionDsc = VisionObservationSectionDsc,
                        .VisionObservationSectionNo = VisionObservationSectionNo,
                        .VisionObservation = VisionObservation,
                        .SectionExplanation = SectionExplanation,
                        .ColourHex = ColourHex,
                        .Archive = Archive
         })
        ElseIf ItemModel.WasDeleted Then
            ' Deleted records send only the key, like the other overload.
            Dim repctx As ServerReplyContext = Await VisionObservationSectionProxy.DeleteVisionObservationSectionToSyncAsync(True, VisionObservationSection)
        End If
    End Function
#End Region

    ''' <summary>
    ''' Loads the observation lookup list once per instance. LoadLookupsCompletedAsync still runs on
    ''' every call.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a call that arrives while loading is in
            ' progress skips the fetch.
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of this method, including the change
            ' notifications, continue on a thread-pool thread instead of the caller's context.
            Dim repLK As ServerLKModelListReplyContext(Of LKVisionObservationModel) = Await New VisionObservationProxy(UseMaster, False).VisionObservationLookupAsync("").ConfigureAwait(False)
            Dim lst As New List(Of LKVisionObservationViewModel)
            If repLK.Success Then
                For Each mdlLK As LKVisionObservationModel In repLK.ModelList
                    lst.Add(
                    New LKVisionObservationViewModel With {
                    .LKVisionObservationModel = mdlLK
                    })
                Next
                ' Each returned model is wrapped in its own view model before the list is
                ' published.
                VisionObservationLK = lst
            Else
                ' On failure the list is set to empty rather than Nothing, so
                ' AvailableVisionObservationLK returns an empty filtered list.
                VisionObservationLK = New List(Of LKVisionObservationViewModel)()
            End If

            ' Both notifications fire after either branch, so bindings re-read the list and the
            ' resolved observation.
            Me.RaisePropertyChanged("AvailableVisionObservationLK")
            Me.RaisePropertyChanged("VisionObservation_DisplayName")
        End If

        Await LoadLookupsCompletedAsync()

        ' This is always True, whatever the fetch result. GetItemAsync stores it in LookupsLoaded.
        Return True
    End Function

End Class
