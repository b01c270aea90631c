' Presents one vision observation section record to an edit card. Each stored field gets a value
' property backed by ItemModel, or by the lookup row when no full record is loaded, plus label,
' visibility and tooltip properties that first ask user code and then fall back to defaults.
' GetItem loads lookups, fetches the record through the section proxy and refreshes every binding,
' while GetLookupItem fetches only the lighter lookup row. The related vision observation is
' chosen from VisionObservationLK, which LoadLookups fills unless LookupsLoaded is already set.
' Save sends changes to the server and then, through UpdateLKData, to the sync store and the
' console's lookup list, accepting the model's changes last.
Option Strict On

Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.Models

''' <summary>
''' The base class is typed to VisionObservationSectionModel, so ItemModel here is that model. The
''' value setters below write to ItemModel without a null check, so they may only be used once a
''' model has been assigned.
''' </summary>
Public Class VisionObservationSectionViewModel
    Inherits RecordCardBaseViewModel(Of VisionObservationSectionModel)

	'VisionObservationSection property
    <VSEditor("tblVisionObservationSection", "VisionObservationSection")>
    Public Property VisionObservationSection As Guid
        Get
            ' In the designer no record is loaded, so each getter returns a fixed sample value
            ' before it reads ItemModel or the lookup row.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A loaded record wins over the lookup row, which is read only while ItemModel is
            ' Nothing, for example after GetLookupItem and before GetItem. If both are Nothing,
            ' the getter ends without a Return and yields the type's default value.
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationSection
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                ' The lookup row exposes this record's key under the column name ID, not
                ' VisionObservationSection.
                Return LKVisionObservationSectionViewModel.GetValue(Of Guid)("ID")
            End If
        End Get
        Set(value As Guid)
            ' The previous value is captured before the change so that PropertyModified can be
            ' given what the field held.
            Dim oldValue As Guid = ItemModel.VisionObservationSection
            ' Change notification is raised only when ChangePropertyValue reports that the model
            ' field actually changed.
            If ChangePropertyValue(ItemModel.VisionObservationSection, value, "VisionObservationSection") Then
                RaisePropertyChanged("VisionObservationSection")
            End If
            ' Runs even when the value is unchanged, passing the previous value and True.
            PropertyModified("VisionObservationSection", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VisionObservationSection_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc fills label through its second argument and returns True when user
            ' code supplies a label. Otherwise the text comes from
            ' EnsembleViewModel.GetTextString, called with a key and the readable field name.
            If Not UserGetLabelDsc("VisionObservationSection", label) Then
                label = EnsembleViewModel.GetTextString("VisionObservationSection", "Vision Observation Section")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The same visibility pattern repeats for every field below.
    ''' </summary>
    Public ReadOnly Property VisionObservationSection_Visible() As Boolean
        Get
            ' Maps user code's answer to a Boolean. Show gives True, while LeaveUnchanged and any
            ' value not listed give False. UseDefault gives True in every view mode for this
            ' field, because both of its branches return True.
            Select Case UserCodeCheckVisibility("VisionObservationSection")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.LeaveUnchanged
                    Return False 'in the listview we should hide properties
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DefaultView Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_ToolTip As String
        Get
            Dim strTip As String = Me.UserDefinedToolTip("VisionObservationSection")
            ' An empty string from UserDefinedToolTip means no tooltip is configured, so a generic
            ' prompt is built from the property name.
            If strTip = "" Then
                strTip = "Enter VisionObservationSection"
            End If
            Return strTip
        End Get
    End Property

	'VisionObservationSectionDsc property
    <VSEditor("tblVisionObservationSection", "VisionObservationSectionDsc", MaxLength:=100)>
    Public Property VisionObservationSectionDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VisionObservationSectionDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationSectionDsc
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                Return LKVisionObservationSectionViewModel.GetValue(Of String)("VisionObservationSectionDsc")
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely. The stored description is kept and
            ' PropertyModified is not called, so only non-null strings reach the model.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.VisionObservationSectionDsc
                If ChangePropertyValue(ItemModel.VisionObservationSectionDsc, value, "VisionObservationSectionDsc") Then
                    RaisePropertyChanged("VisionObservationSectionDsc")
                End If
                PropertyModified("VisionObservationSectionDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservationSectionDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("VisionObservationSectionDsc", label) Then
                label = EnsembleViewModel.GetTextString("VisionObservationSectionDsc", "Vision Observation Section")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unlike the key field, this field's default visibility depends on its content.
    ''' </summary>
    Public ReadOnly Property VisionObservationSectionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.LeaveUnchanged
                    Return False 'in the listview we should hide properties
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DefaultView Then
                        ' Under UseDefault in the default view, a blank description hides the
                        ' field. A description of "" gives False, and so does Nothing, because
                        ' VB's = on strings treats Nothing as equal to "". Any other view mode
                        ' shows the field.
                        If Me.VisionObservationSectionDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationSectionDsc_ToolTip As String
        Get
            Dim strTip As String = Me.UserDefinedToolTip("VisionObservationSectionDsc")
            If strTip = "" Then
                strTip = "Enter VisionObservationSectionDsc"
            End If
            Return strTip
        End Get
    End Property

	'VisionObservationSectionNo property
    <VSEditor("tblVisionObservationSection", "VisionObservationSectionNo")>
    Public Property VisionObservationSectionNo As Byte
        Get
            ' The section number is a Byte, so it can only hold 0 to 255. The designer shows 1.
            If Bootstrapper.isDesignMode Then
                Return CByte(1)
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationSectionNo
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                Return LKVisionObservationSectionViewModel.GetValue(Of Byte)("VisionObservationSectionNo")
            End If
        End Get
        Set(value As Byte)
            Dim oldValue As Byte = ItemModel.VisionObservationSectionNo
            If ChangePropertyValue(ItemModel.VisionObservationSectionNo, value, "VisionObservationSectionNo") Then
                RaisePropertyChanged("VisionObservationSectionNo")
            End If
            PropertyModified("VisionObservationSectionNo", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VisionObservationSectionNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("VisionObservationSectionNo", label) Then
                label = EnsembleViewModel.GetTextString("VisionObservationSectionNo", "Vision Observation Section No")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Shows the number under UseDefault in every view mode, even when it is 0.
    ''' </summary>
    Public ReadOnly Property VisionObservationSectionNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.LeaveUnchanged
                    Return False 'in the listview we should hide properties
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DefaultView Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationSectionNo_ToolTip As String
        Get
            Dim strTip As String = Me.UserDefinedToolTip("VisionObservationSectionNo")
            If strTip = "" Then
                strTip = "Enter VisionObservationSectionNo"
            End If
            Return strTip
        End Get
    End Property

	'VisionObservation property
    <VSEditor("tblVisionObservationSection", "VisionObservation")>
    Public Property VisionObservation As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservation
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                ' Unlike the record's own key, the related observation's key is read from the
                ' lookup row under its own column name, VisionObservation.
                Return LKVisionObservationSectionViewModel.GetValue(Of Guid)("VisionObservation")
            End If
        End Get
        Set(value As Guid)
            Dim oldValue As Guid = ItemModel.VisionObservation
            If ChangePropertyValue(ItemModel.VisionObservation, value, "VisionObservation") Then
                RaisePropertyChanged("VisionObservation")
            End If
            PropertyModified("VisionObservation", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VisionObservation_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("VisionObservation", label) Then
                label = EnsembleViewModel.GetTextString("VisionObservation", "Vision Observation")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The related observation key shows under UseDefault whatever its value, while the readable
    ''' description further down hides when blank.
    ''' </summary>
    Public ReadOnly Property VisionObservation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservation")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.LeaveUnchanged
                    Return False 'in the listview we should hide properties
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DefaultView Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservation_ToolTip As String
        Get
            Dim strTip As String = Me.UserDefinedToolTip("VisionObservation")
            If strTip = "" Then
                strTip = "Enter VisionObservation"
            End If
            Return strTip
        End Get
    End Property

	'SectionExplanation property
    <VSEditor("tblVisionObservationSection", "SectionExplanation", MaxLength:=4000)>
    Public Property SectionExplanation As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SectionExplanation Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.SectionExplanation
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                Return LKVisionObservationSectionViewModel.GetValue(Of String)("SectionExplanation")
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here in the same way as for the description, leaving the stored
            ' explanation and the modified state as they were.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.SectionExplanation
                If ChangePropertyValue(ItemModel.SectionExplanation, value, "SectionExplanation") Then
                    RaisePropertyChanged("SectionExplanation")
                End If
                PropertyModified("SectionExplanation", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SectionExplanation_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("SectionExplanation", label) Then
                label = EnsembleViewModel.GetTextString("SectionExplanation", "Section Explanation")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SectionExplanation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SectionExplanation")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.LeaveUnchanged
                    Return False 'in the listview we should hide properties
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DefaultView Then
                        ' Same empty-text rule as the description: a blank explanation is hidden
                        ' in the default view and shown in any other.
                        If Me.SectionExplanation = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SectionExplanation_ToolTip As String
        Get
            Dim strTip As String = Me.UserDefinedToolTip("SectionExplanation")
            If strTip = "" Then
                strTip = "Enter SectionExplanation"
            End If
            Return strTip
        End Get
    End Property

	'ColourHex property
    <VSEditor("tblVisionObservationSection", "ColourHex", MaxLength:=7)>
    Public Property ColourHex As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ColourHex Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ColourHex
            ElseIf LKVisionObservationSectionViewModel IsNot Nothing Then
                Return LKVisionObservationSectionViewModel.GetValue(Of String)("ColourHex")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.ColourHex
                If ChangePropertyValue(ItemModel.ColourHex, value, "ColourHex") Then
                    RaisePropertyChanged("ColourHex")
                End If
                PropertyModified("ColourHex", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ColourHex", label) Then
                label = EnsembleViewModel.GetTextString("ColourHex", "Colour Hex")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColourHex")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.LeaveUnchanged
                    Return False 'in the listview we should hide properties
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DefaultView Then
                        ' Same rule again: an empty or Nothing colour value is hidden in the
                        ' default view only.
                        If Me.ColourHex = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ColourHex_ToolTip As String
        Get
            Dim strTip As String = Me.UserDefinedToolTip("ColourHex")
            If strTip = "" Then
                strTip = "Enter ColourHex"
            End If
            Return strTip
        End Get
    End Property


    ''' <summary>
    ''' The abbreviation is chosen in order of precedence. A non-empty value from GetAbbrv comes
    ''' first, then the lookup view model's own AbbrvDsc when one is attached, then
    ''' CoreFunctions.GetAbbreviation applied to DisplayName. The designer always sees "AB".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                Dim strAbbrv As String = GetAbbrv()
                If strAbbrv = "" Then
                    If LKViewModel Is Nothing Then
                        strAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        strAbbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return strAbbrv
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display name precedence: a non-empty GetDisplayName result, then the lookup view model's
    ''' DisplayName when one is attached, otherwise this record's description.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim strDisplayName As String = GetDisplayName()
            If strDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    ' CoreFunctions.IIf turns a Nothing description into "" so that the empty test
                    ' below is reliable.
                    strDisplayName = CoreFunctions.IIf(Of String)(VisionObservationSectionDsc Is Nothing, "", VisionObservationSectionDsc)
                    ' A newly added record with no description yet is labelled as being added.
                    ' Once a description is typed, that text is used instead. A record that is not
                    ' flagged as added returns "" here.
                    If strDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        Return "Adding New Record"
                    End If
                Else
                    strDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return strDisplayName
        End Get
    End Property

    ''' <summary>
    ''' A positive width from user code overrides the default, while zero or a negative value falls
    ''' back to 800. UserGetFormWidth is called once to test the value and again to return it.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If

            Return 800
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the height, which defaults to 410.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If

            Return 410
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKVisionObservationSectionViewModel)

    ''' <summary>
    ''' Casts the base LKViewModel to this record's lookup type. Nothing stays Nothing, but a lookup
    ''' view model of any other type makes CType throw InvalidCastException.
    ''' </summary>
    Public ReadOnly Property LKVisionObservationSectionViewModel As LKVisionObservationSectionViewModel
        Get
            Return CType(LKViewModel, LKVisionObservationSectionViewModel)
        End Get
    End Property

    '************************************************************************
    ' Description: A new instance of VisionObservationSectionViewModel class
    '
    ' Parameters: None
    '
    ' Returns: Nothing
    '
    Public Sub New()
        ' This parameterless form is used by the design-mode factory below, which assigns
        ' ItemModel and LKViewModel itself.
        MyBase.New()
    End Sub

    '************************************************************************
    ' Description: Initialise A New instance of VisionObservationSectionViewModel
    '   class
    '
    ' Parameters: ParentRecordCardViewModel - Parent Record Card View Model
    '             ParentContainerViewModel - Parent Container Model
    '             ViewModel - View Model for the Parent Collection
    ' Returns: Nothing
    '
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ViewModel As ICommonViewModel = Nothing)

        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' Without an explicit collection view model, the parent record card also serves as
        ' ParentViewModel. Otherwise the supplied view model is cast to IUpdateableViewModel,
        ' which throws if it doesn't implement that interface.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = CType(ViewModel, IUpdateableViewModel)
        End If
    End Sub

    '************************************************************************
    ' Description: Load lookups
    '
    ' Parameters: None
    '
    ' Returns: None
    '
    Protected Overrides Function SetLookupValues() As Boolean
        ' Gives a record a default related observation: the first entry of VisionObservationLK in
        ' list order, which can be an archived one because the full list is used rather than
        ' AvailableVisionObservationLK. If the list is empty, it shows an error and returns False.
        Dim bValid As Boolean = True

        ' The list must already be loaded, because Count is read directly. After a failed
        ' LoadLookups it is an empty list, which lands in the error branch.
        If Me.VisionObservationLK.Count > 0 Then
            Me.VisionObservation = VisionObservationLK.First.ID
        Else
            DisplayErrorMessage("Add New VisionObservationSection", "Cannot create VisionObservationSection As no entries In tblVisionObservation list")
            bValid = False
        End If

        Return bValid
    End Function

    '************************************************************************
    ' Description: Clear Dependancy Lists
    '
    ' Parameters: None
    '
    ' Returns: None
    '
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    '************************************************************************
    ' Description: Load Linked tables
    '
    ' Parameters: None
    '
    ' Returns: None
    '
    Protected Overrides Sub LoadLinkedTables()
    End Sub


    '************************************************************************
    ' Description: Sets the record unique identifier for the object
    '              - Sets the ID value In the data model/object
    '              - Sets the ID value In the view model
    '
    ' Parameters: ID
    '
    ' Returns: None
    '
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Routed through the property setter rather than written to ItemModel directly, so that
        ' change notification and PropertyModified run. ItemModel must already exist.
        Me.VisionObservationSection = ID
    End Sub


#Region "Lookups"


    ''' <summary>
    ''' Full list of related observations, archived ones included. It stays Nothing until
    ''' LoadLookups runs and becomes an empty list if that load fails.
    ''' </summary>
    Private _VisionObservationLK As List(Of LKVisionObservationViewModel)
    Public Property VisionObservationLK As List(Of LKVisionObservationViewModel)
        Get
            Return _VisionObservationLK
        End Get
        Set(value As List(Of LKVisionObservationViewModel))
            _VisionObservationLK = value
        End Set
    End Property

    ''' <summary>
    ''' This is the drop-down source. Archived observations are filtered out, and a new List is
    ''' built on each read, so adding to or removing from the result does not change
    ''' VisionObservationLK. Nothing passes through when lookups are not loaded.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationLK As List(Of LKVisionObservationViewModel)
        Get
            If Me.VisionObservationLK Is Nothing Then
                Return Nothing
            End If
            Return Me.VisionObservationLK.Where(Function(x) x.Archive = False).ToList()
        End Get
    End Property

    ''' <summary>
    ''' Cache of the lookup entry whose ID equals VisionObservation. It is used by the display name,
    ''' description and archive properties below.
    ''' </summary>
    Private m_VisionObservation_VisionObservationLK As LKVisionObservationViewModel
    Public Property VisionObservation_VisionObservationLK As LKVisionObservationViewModel
        Get
            If Me.VisionObservationLK Is Nothing Then
                Return Nothing
            End If

            ' The list is rescanned only when the cache is empty or its ID no longer matches the
            ' current key. For example, after VisionObservation changes from A to B, the next read
            ' walks the list for B and stops at the first match.
            If m_VisionObservation_VisionObservationLK Is Nothing OrElse m_VisionObservation_VisionObservationLK.ID <> Me.VisionObservation Then
                For Each item As LKVisionObservationViewModel In Me.VisionObservationLK
                    If item.ID = Me.VisionObservation Then
                        m_VisionObservation_VisionObservationLK = item
                        Exit For
                    End If
                Next
            End If
            Return m_VisionObservation_VisionObservationLK
        End Get
        Set(value As LKVisionObservationViewModel)
            m_VisionObservation_VisionObservationLK = value
            ' Choosing an item from the list writes its ID back into VisionObservation and marks
            ' the record modified. Assigning Nothing, or an item with the current ID, only
            ' replaces the cache.
            If m_VisionObservation_VisionObservationLK IsNot Nothing AndAlso Me.VisionObservation <> m_VisionObservation_VisionObservationLK.ID Then
                Me.VisionObservation = m_VisionObservation_VisionObservationLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolves the related row through the cached lookup above. It returns Nothing when lookups
    ''' are not loaded or no entry matches.
    ''' </summary>
    Public ReadOnly Property VisionObservation_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            Dim LK As LKVisionObservationViewModel = Me.VisionObservation_VisionObservationLK
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblVisionObservation", "VisionObservationDsc", MaxLength:=100)>
    Public ReadOnly Property VisionObservation_VisionObservationDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VisionObservationDsc Value)"
            End If

            Dim LK As LKVisionObservationViewModel = Me.VisionObservation_VisionObservationLK
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionObservationDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservation_VisionObservationDsc_Label As String
        Get
            Dim label As String = ""
            ' User code is asked with the prefixed name, but the fallback text key is the plain
            ' column name VisionObservationDsc.
            If Not UserGetLabelDsc("VisionObservation_VisionObservationDsc", label) Then
                label = EnsembleViewModel.GetTextString("VisionObservationDsc", "Vision Observation")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property VisionObservation_VisionObservationDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservation_VisionObservationDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.LeaveUnchanged
                    Return False 'in the listview we should hide properties
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DefaultView Then
                        ' Compares against "", which in VB also matches Nothing, so a missing
                        ' lookup row hides this field in the default view.
                        If Me.VisionObservation_VisionObservationDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservation", "Archive")>
    Public ReadOnly Property VisionObservation_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim LK As LKVisionObservationViewModel = Me.VisionObservation_VisionObservationLK
            If LK Is Nothing Then
                ' Nothing converted to Boolean is False, so a missing lookup row reads as not
                ' archived.
                Return Nothing
            Else
                Return LK.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservation_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("VisionObservation_Archive", label) Then
                ' The fallback text key is the plain column name Archive, so it is shared with any
                ' other Archive label that uses the same key.
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property VisionObservation_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservation_Archive")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.LeaveUnchanged
                    Return False 'in the listview we should hide properties
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DefaultView Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DesignMode"

    ''' <summary>
    ''' Builds an instance for design-time data binding, with an empty record model and an empty
    ''' lookup row, so that bindings find non-null objects. The getters' design-mode branches supply
    ''' the displayed values.
    ''' </summary>
    Public Shared ReadOnly Property VisionObservationSectionViewModel_DesignMode As VisionObservationSectionViewModel
        Get
            Dim vmDesignmode As VisionObservationSectionViewModel = New VisionObservationSectionViewModel
            Dim m As VisionObservationSectionModel = New VisionObservationSectionModel
            vmDesignmode.ItemModel = m

            ' The lookup row must be wrapped in its view model and assigned to LKViewModel,
            ' because the getters reach it through the LKVisionObservationSectionViewModel cast.
            Dim structLK As LKVisionObservationSectionModel = New LKVisionObservationSectionModel
            Dim vmLKModel As LKVisionObservationSectionViewModel = New LKVisionObservationSectionViewModel()
            vmLKModel.LKVisionObservationSectionModel = structLK
            vmDesignmode.LKViewModel = vmLKModel

            Return vmDesignmode
        End Get
    End Property
#End Region

#Region "Refresh"
    'the get items refresh everything
    '************************************************************************
    ' Description: Get the Item information
    '
    ' Parameters:
    '   IncludeDependantsMask - Bit mask which indicates which collections, 
    '			to refresh
    '
    ' Returns: ServerReplyContext 
    '
    '
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The key is stored before delegating, because the parameterless overload fetches the
        ' record by Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    '************************************************************************
    ' Description: Get the Item information
    '
    ' Parameters:
    '   IncludeDependantsMask - Bit mask which indicates which collections, 
    '			to refresh
    '
    ' Returns: ServerReplyContext 
    '
    '
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired returns False, the method returns a new ServerReplyContext at once,
        ' skipping both the lookup load and the server call.
        If UpdateRequired() = False Then
            Return New ServerReplyContext
        End If
        ' Lookups load before the record, so the related-observation properties can resolve when
        ' bindings refresh. LoadLookups returns True in each path shown, so LookupsLoaded ends up
        ' True.
        Me.LookupsLoaded = Await Me.LoadLookups

        BeforeGetItem()

        Dim proxy As VisionObservationSectionProxy = New VisionObservationSectionProxy
        Dim rc As ServerModelReplyContext(Of VisionObservationSectionModel) = Await proxy.GetVisionObservationSectionAsync(Me.ID, False)
        If rc.Success Then
            ' A successful call with no model means that no record has this ID. The reply is
            ' turned into a failure carrying an error context that names the ID, and ItemModel
            ' keeps whatever it held before.
            If rc.Model Is Nothing Then
                rc.ResultInformation = ""
                rc.Success = False
                rc.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("VisionObservationSection with ID {0} not found", Me.ID), "", "")
                Return rc.ToServerReplyContext()
            Else
                ' The model must be in place before LoadLinkedTables and AfterGetItem run. After
                ' them comes a notification with an empty property name, which under the
                ' INotifyPropertyChanged convention tells bindings that every property may have
                ' changed.
                Me.ItemModel = rc.Model
                Me.LoadLinkedTables()

                AfterGetItem()

                RaisePropertyChanged("")
                ' Cleared last, so a freshly loaded record starts unmodified whatever the steps
                ' above did to the flag.
                Me.Modified = False
            End If
        End If
        ' A failed proxy reply is converted and returned without touching ItemModel or the
        ' Modified flag.
        Return rc.ToServerReplyContext()
    End Function

    '************************************************************************
    ' Description: Get the lookup Item information
    '
    ' Parameters: None
    '
    ' Returns: ServerReplyContext with lookup information
    '
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' The lookup row is fetched at most once. If LKViewModel is already set, an empty reply is
        ' returned without a server call.
        If Me.LKViewModel Is Nothing Then
            ' The Using block disposes the proxy after the reply has been taken, including on the
            ' early Return inside it.
            Using proxy As VisionObservationSectionProxy = New VisionObservationSectionProxy
                Dim lkrc As ServerLKModelReplyContext(Of LKVisionObservationSectionModel) = Await proxy.VisionObservationSectionLookupItemAsync(Me.ID, False)
                If lkrc.Success Then
                    ' Only a successful reply replaces LKViewModel and triggers LoadLookups. After
                    ' a failure LKViewModel stays Nothing, so a later call tries again.
                    Me.LKViewModel = New LKVisionObservationSectionViewModel With {.LKVisionObservationSectionModel = lkrc.Model}
                    Await Me.LoadLookups()
                End If
                Return lkrc
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

#Region "Update"
    '************************************************************************
    ' Description: Save record data
    '
    ' Parameters
    '   None
    '
    ' Returns: ServerReplyContext
    '
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' A failure from OKToSave is returned directly, before the screen-update indicator starts.
        Dim rc As ServerReplyContext = OKToSave()        'check permissions and other business logic in BaseViewModel.OKtoSave(). 

        If rc.Success Then
            ' Paired with EndScreenUpdate below, which runs whenever this line has run, whether or
            ' not the later steps succeed.
            StartScreenUpdate("Updating " & DisplayName, 0)
            rc = Await BeforeUpdateUserCode()
            If rc.Success Then
                'Proxy Objects and ReplyContext Objects should be defined and used locally to the method to support multi-threaded usage
                Dim proxy As New DataProxy.VisionObservationSectionProxy
                ' An unchanged model skips the server update entirely. rc then holds
                ' BeforeUpdateUserCode's result, and AfterUpdateUserCode does not run.
                If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' UpdateStages and UpdateProgress are counters, each advanced once around this
                    ' single update call.
                    Me.UpdateStages += 1
                    rc = Await proxy.UpdateVisionObservationSectionAsync(Me.ItemModel, False)

                    Me.UpdateProgress += 1
                    If rc.Success Then
                        Dim vmLK As LKVisionObservationSectionViewModelCollection = Nothing
                        ' The console's lookup collection is used only when it currently holds
                        ' section lookups. Otherwise vmLK stays Nothing, and UpdateLKData only
                        ' updates the sync store.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKVisionObservationSectionViewModelCollection Then
                            vmLK = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKVisionObservationSectionViewModelCollection)
                        End If
                        rc = Await AfterUpdateUserCode()
                        ' Runs only after both the server update and AfterUpdateUserCode succeed.
                        ' A failure at either step leaves Modified and the model's pending changes
                        ' as they were.
                        If rc.Success Then
                            Modified = False
                            ' Must come before AcceptAllChanges, because UpdateLKData decides
                            ' between its add, modify and delete paths from the model's
                            ' WasAddedOrModified and WasDeleted state.
                            Await UpdateLKData(proxy, vmLK)
                            If vmLK IsNot Nothing Then
                                vmLK.RefreshLookupList()
                            End If
                            RaisePropertyChanged("LKViewModel")
                            ' Runs last, after the sync store and lookup list have been brought
                            ' into line with this save.
                            Me.ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If
            EndScreenUpdate()
        End If
        ' Returns the first failing reply, or the last successful one.
        Return rc
    End Function

    ''' <summary>
    ''' Mirrors a saved record into the sync store and keeps the console lookup list in step. Added
    ''' or modified records are written to the sync store and then re-read as a lookup row. Deleted
    ''' records are removed from the list and then deleted from the sync store. The collection may
    ''' be Nothing, in which case only the sync store changes.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal VisionObservationSectionProxy As DataProxy.VisionObservationSectionProxy, ByVal LKVisionObservationSectionViewModelCollection As LKVisionObservationSectionViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            ' Values are copied through this view model's properties, which read ItemModel, so
            ' they carry what was just saved. Archive comes from the base class.
            Dim LKModel As New syncVisionObservationSectionModel
            'This Is record where no other tables are collections of the record's tables
            LKModel.VisionObservationSection = Me.VisionObservationSection
            LKModel.VisionObservationSectionDsc = Me.VisionObservationSectionDsc
            LKModel.VisionObservationSectionNo = Me.VisionObservationSectionNo
            LKModel.VisionObservation = Me.VisionObservation
            LKModel.SectionExplanation = Me.SectionExplanation
            LKModel.ColourHex = Me.ColourHex
            LKModel.Archive = Me.Archive
            Dim syncModel As syncVisionObservationSectionModel = LKModel
            ' The sync write is awaited before the lookup row is re-read.
            Await VisionObservationSectionProxy.UpdateVisionObservationSectionToSyncAsync(True, syncModel, False)
            If LKVisionObservationSectionViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched from the server rather than built locally, so the list
                ' entry takes the server's form of the record.
                Dim rcLK As ServerLKModelReplyContext(Of LKVisionObservationSectionModel) = Await VisionObservationSectionProxy.VisionObservationSectionLookupItemAsync(Me.VisionObservationSection, False)
                If rcLK.Success AndAlso rcLK.Model IsNot Nothing Then
                    Dim vmLKModel As LKVisionObservationSectionModel = rcLK.Model
                    ' New records are appended to the collection's vmLK list when that list
                    ' exists. Existing records have the matching entry's model replaced in place,
                    ' found by ID. If no entry matches, nothing is added.
                    If ItemModel.WasAdded Then
                        If LKVisionObservationSectionViewModelCollection.vmLK IsNot Nothing Then
                            LKVisionObservationSectionViewModelCollection.vmLK.Add(New LKVisionObservationSectionViewModel With {.LKVisionObservationSectionModel = vmLKModel})
                        End If
                    Else
                        Dim vmLK As LKVisionObservationSectionViewModel = LKVisionObservationSectionViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.VisionObservationSection).FirstOrDefault
                        If vmLK IsNot Nothing Then
                            vmLK.LKVisionObservationSectionModel = vmLKModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim vmLK As LKVisionObservationSectionViewModel = Nothing
            Dim originalLKModel As LKVisionObservationSectionModel
            If LKVisionObservationSectionViewModelCollection IsNot Nothing Then
                ' The entry matching this record's ID is taken out of the list before the sync
                ' delete is awaited.
                vmLK = LKVisionObservationSectionViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.VisionObservationSection).FirstOrDefault
                originalLKModel = vmLK.LKVisionObservationSectionModel
                LKVisionObservationSectionViewModelCollection.vmLK.Remove(vmLK)
            End If
            Await VisionObservationSectionProxy.DeleteVisionObservationSectionToSyncAsync(True, Me.VisionObservationSection, False)
        End If
    End Function

    ''' <summary>
    ''' Sync-only overload: the same copy and delete logic, without touching any lookup list.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal VisionObservationSectionProxy As DataProxy.VisionObservationSectionProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim LKModel As New syncVisionObservationSectionModel
            'This is record where no other tables are collections of the record's tables
            LKModel.VisionObservationSection = Me.VisionObservationSection
            LKModel.VisionObservationSectionDsc = Me.VisionObservationSectionDsc
            LKModel.VisionObservationSectionNo = Me.VisionObservationSectionNo
            LKModel.VisionObservation = Me.VisionObservation
            LKModel.SectionExplanation = Me.SectionExplanation
            LKModel.ColourHex = Me.ColourHex
            LKModel.Archive = Me.Archive
            Dim syncModel As syncVisionObservationSectionModel = LKModel
            Await VisionObservationSectionProxy.UpdateVisionObservationSectionToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted Then
            Await VisionObservationSectionProxy.DeleteVisionObservationSectionToSyncAsync(True, Me.VisionObservationSection, False)
        End If
    End Function

#End Region

#Region "Lookups"


    '************************************************************************
    ' Description: Load Lookup Collections that make up the drop down lists 
    '              on this edit record screen
    '
    '
    ' Parameters: None
    '
    ' Returns: True if loaded, otherwise false
    '
    ' Remarks: For every lookup collection, there is one lookup called in the
    '           method at the bottom
    '
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' Lookups are loaded once per instance, unless the base class clears the flag.
        If Me.LookupsLoaded = True Then
            Return True
        End If
        ' The flag is set before the first await, so any call made while this load is still in
        ' flight returns True at once.
        Me.LookupsLoaded = True

        Const strEmptySelection As String = ""

        '	Get the tblVisionObservation lookups
        Dim dp As New VisionObservationProxy

        ' An empty selection string is passed to the lookup call. ConfigureAwait(False) means the
        ' code after the await need not resume on the caller's synchronisation context.
        Dim rc As ServerLKModelListReplyContext(Of LKVisionObservationModel) = Await dp.VisionObservationLookupAsync(strEmptySelection, False).ConfigureAwait(False)

        'VisionObservation lookups
        Dim vmVisionObservationLKs As New List(Of LKVisionObservationViewModel)
        ' Each returned model is wrapped in its own LKVisionObservationViewModel, in the order the
        ' server returned them.
        If rc.Success Then
            For Each dmLK As LKVisionObservationModel In rc.ModelList
                Dim lkVisionObservation As New LKVisionObservationViewModel()
                lkVisionObservation.LKVisionObservationModel = dmLK
                vmVisionObservationLKs.Add(lkVisionObservation)
            Next
            Me.VisionObservationLK = vmVisionObservationLKs
        Else
            ' A failed lookup call still leaves an empty, non-null list. SetLookupValues then sees
            ' a Count of 0 and reports that no observations exist.
            Me.VisionObservationLK = New List(Of LKVisionObservationViewModel)
        End If

        ' Bindings on the filtered list and on the related display name are told to re-read now
        ' that the list has been replaced.
        RaisePropertyChanged("AvailableVisionObservationLK")
        RaisePropertyChanged("VisionObservation_DisplayName")

        RaisePropertyChanged("VisionObservation_DisplayName")
        ' Returns True whether or not the lookup call succeeded.
        Return True
    End Function

#End Region

End Class
