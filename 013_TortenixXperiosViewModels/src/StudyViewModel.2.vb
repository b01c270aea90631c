' Presents one study record to a bound view as editable and read-only properties. Each value comes
' with label, visibility and tooltip properties, and each date also comes with a formatted-text
' property. These first ask the user customisation hooks and fall back to language strings when
' the hooks supply nothing. Values are read from ItemModel when a record is loaded, otherwise from
' the LKStudyViewModel lookup, and placeholders are returned in design mode. Setters write into
' ItemModel through ChangePropertyValue, raise change notifications and report the old value to
' PropertyModified. The constructor stores the root and parent view models before initialising,
' and DefineDependantViewModels builds the child study item collection that AddStudyItem,
' CurrentStudyItemViewModel and ClearDependencyLists rely on.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore.Helpers

Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region " Base Model Records "
#Region " Study "

    ''' <summary>
    ''' Reads fall through a fixed order: the design-mode placeholder, then the loaded ItemModel,
    ''' then the lookup view model's "Tags" value, and finally Nothing when neither source exists.
    ''' The attribute binds the property to the Tags column of tblStudy with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblStudy", "Tags", MaxLength:=4000)>
    Public Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of String)("Tags")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing, or assigning while no ItemModel is loaded, is ignored, so this
            ' setter cannot clear the field to Nothing. An empty string is still written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue overwrites
                ' ItemModel.Tags, so PropertyModified receives the value that was there before the
                ' assignment.
                Dim OldValue As String = ItemModel.Tags
                ' ChangePropertyValue takes ItemModel.Tags by reference and returns whether it
                ' changed. The notification for the view is raised only in that case.
                If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then
                    RaisePropertyChanged("Tags")
                End If
                ' This runs whether or not the value changed. For example, assigning the same text
                ' again still reports the Tags field together with its unchanged old value.
                PropertyModified(Of String)("Tags", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc by reference and returns True when user code supplies
            ' a label. Otherwise the language string keyed "Tags" is used, with "Tags" as its
            ' default text.
            If Not UserGetLabelDsc("Tags", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            ' A user-code decision of Hide or Show wins outright. Only Notspecified falls through
            ' to the default rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty field is hidden. VB string equality treats Nothing as
                    ' equal to "", so the field is also hidden when there is no ItemModel and no
                    ' lookup. In every other mode the field shows so it can be edited.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Tags = "" Then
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

    Public ReadOnly Property Tags_ToolTip As String
        Get
            ' An empty or Nothing custom tooltip compares equal to "" in VB, so both cases fall
            ' back to the language string keyed "Tags_ToolTip".
            Dim ToolTip As String = UserDefinedToolTip("Tags")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Uses the same source order as Tags. The final Return Nothing yields Guid.Empty because Guid
    ''' is a value type, so a caller cannot tell "no source" from an empty code.
    ''' </summary>
    <VSEditor("tblStudy", "VATCode")>
    Public Property VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of Guid)("VATCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' No null test on value is needed because a Guid cannot be Nothing. Only the presence
            ' of ItemModel gates the write.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.VATCode
                If ChangePropertyValue(Of Guid)(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    ' VATCode_VATCodeLK is notified as well, so anything bound to the looked-up
                    ' VAT code refreshes whenever the key changes.
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                PropertyModified(Of Guid)("VATCode", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            ' Unlike Tags_Visible, the Notspecified case shows the field in every view mode, even
            ' when the code is Guid.Empty.
            Select Case UserCodeCheckVisibility("VATCode")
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

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("VATCode")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The abbreviation is resolved in this order: "AB" in design mode, then GetAbbrv, then the
    ''' lookup view model's AbbrvDsc. When there is no lookup view model,
    ''' CoreFunctions.GetAbbreviation derives one from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                Dim Abbrv As String = GetAbbrv()
                If Abbrv = "" Then
                    If LKViewModel Is Nothing Then
                        Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        Abbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return Abbrv
            End If
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName takes precedence. When it returns empty, the name comes from the lookup view
    ''' model, or from StudyDsc when there is no lookup view model.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Name As String = GetDisplayName()
            If Name = "" Then
                If LKViewModel Is Nothing Then
                    ' If maps a Nothing StudyDsc to "", so the emptiness test below and the
                    ' returned name never carry Nothing from this branch.
                    Name = If(StudyDsc, "")
                    ' A record with no description shows "Adding New Record" only when ItemModel
                    ' reports it as added. An existing record with no description returns "".
                    If Name = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        Name = "Adding New Record"
                    End If
                Else
                    Name = LKViewModel.DisplayName
                End If
            End If
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' Child collection of study item view models. It is assigned by DefineDependantViewModels and
    ''' can be replaced through this setter.
    ''' </summary>
    Public Property StudyItemViewModelCollection As StudyItemViewModelCollection
        Get
            Return _StudyItemViewModelCollection
        End Get
        Set(value As StudyItemViewModelCollection)
            _StudyItemViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Both accessors dereference StudyItemViewModelCollection, so they throw
    ''' NullReferenceException if called before the collection has been created.
    ''' </summary>
    Public Property CurrentStudyItemViewModel As StudyItemViewModel
        Get
            Return StudyItemViewModelCollection.CurrentListViewModel
        End Get
        Set(value As StudyItemViewModel)
            ' The current item is stored in the collection's CurrentListViewModel rather than in
            ' this view model. The CurrentStudyItemViewModel notification is raised only when
            ' ChangePropertyValue reports a change.
            If ChangePropertyValue(Of StudyItemViewModel)(StudyItemViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentStudyItemViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view of LKViewModel. It returns Nothing when there is no lookup view model and throws
    ''' InvalidCastException if LKViewModel holds a different type.
    ''' </summary>
    Public ReadOnly Property LKStudyViewModel As LKStudyViewModel
        Get
            Return DirectCast(LKViewModel, LKStudyViewModel)
        End Get
    End Property
#End Region
#End Region

#Region "Dependancy Lists"

    ''' <summary>
    ''' Holds the study view model supplied through SetParentExtractViewModel; it is read and
    ''' written only through this private property.
    ''' </summary>
    Private Property ParentExtractViewModel As StudyViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As StudyViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region

#Region " Constructors"
    ''' <summary>
    ''' Sets nothing itself and, unlike the other constructor, does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The root view model, the parent view model and the complex flag are stored before
    ''' InitialiseViewModel is called, so they are already in place when initialisation runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Creates the child collection with the shared root view model and this view model as its
    ''' parent. AddStudyItem, CurrentStudyItemViewModel and ClearDependencyLists all dereference it.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        StudyItemViewModelCollection = New StudyItemViewModelCollection(RootViewModel, Me, True)
    End Sub

    ''' <summary>
    ''' DirectCast throws InvalidCastException for any argument that is not a StudyViewModel. A
    ''' Nothing argument is stored as Nothing.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, StudyViewModel)
    End Sub

    ''' <summary>
    ''' Delegates to the child collection's ClearCollection with True. It throws
    ''' NullReferenceException if the collection has not been created.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
        StudyItemViewModelCollection.ClearCollection(True)
    End Sub
#End Region

#Region " Dependant Records "
    ''' <summary>
    ''' The model record is created first through ItemModel.AddStudyItem and then wrapped in a new
    ''' StudyItemViewModel attached to the child collection. This view model is flagged as modified,
    ''' and the collection list is refreshed with the Added choice of SetCurrentRecordEnum. A loaded
    ''' ItemModel is required.
    ''' </summary>
    Public Function AddStudyItem() As StudyItemViewModel
        Dim NewStudyItemModel As StudyItemModel = ItemModel.AddStudyItem()
        Dim NewStudyItemViewModel As New StudyItemViewModel(StudyItemViewModelCollection, True, NewStudyItemModel, Nothing, False)
        Modified = True
        StudyItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Added)
        Return NewStudyItemViewModel
    End Function

    ''' <summary>
    ''' Stores the record identifier in this view model's Study property.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Study = ID
    End Sub
#End Region

#Region " Dependant View Models for current ViewModel"
#Region " Dependant Lookup Lists for current ViewModel"

    ''' <summary>
    ''' Each lookup pairs a raw list assigned from outside with an Available view of it. The
    ''' Available view returns Nothing while the raw list is Nothing; otherwise it passes the list
    ''' to FilterLookup together with the name of the field the lookup feeds.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            If AcademicYearLK IsNot Nothing Then
                Return FilterLookup(Of LKAcademicYearViewModel)(NameOf(AcademicYear), AcademicYearLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The ledger code lookup is filtered under the literal key "LedgerCode" rather than a NameOf
    ''' expression.
    ''' </summary>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            If LedgerCodeLK IsNot Nothing Then
                Return FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", LedgerCodeLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK IsNot Nothing Then
                Return FilterLookup(Of LKServiceTypeViewModel)(NameOf(ServiceType), ServiceTypeLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' VAT code choices are filtered under the name of the VATCode property that this lookup feeds.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            If VATCodeLK IsNot Nothing Then
                Return FilterLookup(Of LKVATCodeViewModel)(NameOf(VATCode), VATCodeLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Discount code choices are filtered under the literal key "DiscountCode" and are Nothing
    ''' until DiscountCodeLK is assigned.
    ''' </summary>
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Public ReadOnly Property AvailableDiscountCodeLK() As List(Of LKDiscountCodeViewModel)
        Get
            If DiscountCodeLK IsNot Nothing Then
                Return FilterLookup(Of LKDiscountCodeViewModel)("DiscountCode", DiscountCodeLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Public ReadOnly Property AvailableLeaveReasonLK() As List(Of LKLeaveReasonViewModel)
        Get
            If LeaveReasonLK IsNot Nothing Then
                Return FilterLookup(Of LKLeaveReasonViewModel)("LeaveReason", LeaveReasonLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property EthnicGroupLK As List(Of LKEthnicGroupViewModel)
    Public ReadOnly Property AvailableEthnicGroupLK() As List(Of LKEthnicGroupViewModel)
        Get
            If EthnicGroupLK IsNot Nothing Then
                Return FilterLookup(Of LKEthnicGroupViewModel)("EthnicGroup", EthnicGroupLK)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region " Academic Year "

    ''' <summary>
    ''' The academic-year properties below are read-only projections of the
    ''' AcademicYear_AcademicYearLK record. Here the ?. operator returns Nothing when no lookup
    ''' record is resolved.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                Return AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the description is hidden when it is empty or when there is
                        ' no lookup record, because Nothing compares equal to "".
                        If AcademicYear_AcademicYearDsc = "" Then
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

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If turns a missing lookup record into 0.
                Return If(AcademicYear_AcademicYearLK?.AcademicYearNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero is hidden in View mode. Because a missing lookup also yields 0, a
                        ' year whose number is genuinely 0 is hidden the same way.
                        If AcademicYear_AcademicYearNo = 0 Then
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

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Date.MinValue is the fallback when there is no lookup record. It acts as the "no
                ' value" marker for the visibility test below.
                Return If(AcademicYear_AcademicYearLK?.DefaultFirstSession, Date.MinValue)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", FormattedValue) Then
                ' The dd-MMM-yy pattern produces a two-digit day, the month abbreviation of the
                ' current UI culture, and a two-digit year. When there is no lookup record, the
                ' fallback Date.MinValue is formatted like any other date.
                FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Compares against the getter's Date.MinValue fallback, so a missing
                        ' lookup hides the field in View mode.
                        If AcademicYear_DefaultFirstSession = Date.MinValue Then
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

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' CByte keeps the If expression typed as Byte, so a missing lookup record yields a
                ' Byte 0 rather than an Integer.
                Return If(AcademicYear_AcademicYearLK?.DefaultSessions, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The field is shown in every mode when user code does not decide, even when
                    ' the value is 0.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Returns False both when the flag is unset and when there is no lookup record;
                ' this property cannot tell the two apart.
                Return If(AcademicYear_AcademicYearLK?.OpenSchedule, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A False flag is still shown when user code leaves visibility unspecified.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Returns False both when the flag is unset and when there is no lookup record.
                Return If(AcademicYear_AcademicYearLK?.OpenProgression, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenProgression", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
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

    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The nullable Date passes Nothing straight through when there is no lookup
                ' record, so no sentinel date is needed.
                Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", FormattedValue) Then
                ' The HasValue guard leaves the text empty when there is no date, instead of
                ' formatting a placeholder.
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when the date has no value; in every
                        ' other mode it stays visible.
                        If Not AcademicYear_OpenOrganisationInvoicing.HasValue Then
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

    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Returns Nothing when there is no lookup record or the lookup holds no date.
                Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", FormattedValue) Then
                ' Without a date the formatted text stays "", which avoids formatting an empty
                ' nullable.
                If AcademicYear_OpenIndividualInvoicing.HasValue Then
                    FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when the date has no value; in every
                        ' other mode it stays visible.
                        If Not AcademicYear_OpenIndividualInvoicing.HasValue Then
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

    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Returns Nothing when there is no lookup record or the lookup holds no date.
                Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", FormattedValue) Then
                ' Formats only when a date is present; otherwise the text stays "".
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when the date has no value; in every
                        ' other mode it stays visible.
                        If Not AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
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

    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Returns Nothing when there is no lookup record or the lookup holds no date.
                Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", FormattedValue) Then
                ' Formats only when a date is present, using the same dd-MMM-yy pattern and UI
                ' culture as the other academic-year dates.
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", LabelDsc) Then
                ' Falls back to the language string keyed "OpenIndividualApplicationInvoicing"
                ' when user code supplies no label.
                LabelDsc = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return LabelDsc
        End Get
    End Property

#End Region

#End Region

End Class
