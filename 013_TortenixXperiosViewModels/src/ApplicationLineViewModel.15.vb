' Exposes the fields of an application line model to a data-bound UI: each value property reads
' from and writes to ItemModel, and companion properties supply its label, visibility, tooltip and
' display format. Every value setter follows one sequence: record the old value, let
' ChangePropertyValue apply the change, raise notifications only if it reported a change, then
' mark the model, the parent collection when attached, and this view model as modified, and report
' to PropertyModified. The constructor links the view model to its parent collection and builds
' the child consent collection, which AddApplicationLineContactConsent adds to. Lookup lists come
' from the parent collection when there is one and otherwise from local fields, and the Available
' lists narrow them for selection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class ApplicationLineViewModel

    'Private fields for external references

    <VSEditor("tblApplicationLine", "VATCode")>
    Public Property VATCode As Guid?
        Get
            ' Design mode returns a constant so the designer can render the field without a model;
            ' at run time a missing ItemModel yields Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' An unset nullable on the model is passed through as Nothing, so VATCode.HasValue
                ' is the test the other members use for a line with no VAT code.
                If ItemModel.VATCode.HasValue Then
                    Return ItemModel.VATCode
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is dropped silently: nothing is raised and no
            ' modified flag is set.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs so that
                ' PropertyModified receives the value that was replaced.
                Dim OldValue As Guid? = ItemModel.VATCode
                ' Notifications fire only when ChangePropertyValue reports a change;
                ' VATCode_Visible and VATCode_VATCodeLK are refreshed too because both depend on
                ' this value, the first through the Auto visibility rule.
                If ChangePropertyValue(ItemModel.VATCode, value, NameOf(VATCode)) Then
                    RaisePropertyChanged(NameOf(VATCode))
                    RaisePropertyChanged(NameOf(VATCode_Visible))
                    RaisePropertyChanged(NameOf(VATCode_VATCodeLK))
                End If
                ' The modified flags and the PropertyModified call run even when
                ' ChangePropertyValue reported no change, so assigning the same value still marks
                ' the model, this view model and, when attached, the parent collection as
                ' modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VATCode), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A label from UserGetLabelDsc wins; otherwise the language table is asked for the
            ' "VATCode" key, with the key text itself as the fallback.
            If Not UserGetLabelDsc("VATCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property VATCode_IsChecked As Boolean
        Get
            ' Checked means a VAT code is set; it is derived from VATCode rather than stored, so
            ' it follows every change to that value.
            Return VATCode.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = VATCode.HasValue
            ' Unchecking clears VATCode through its own setter, which handles the modified flags
            ' and notifications for the value itself.
            If Not value Then
                VATCode = Nothing
            ElseIf AvailableVATCodeLK.Count = 0 Then
                DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
            Else
                ' Checking picks the first available lookup entry, and assigning VATCode_VATCodeLK
                ' is what sets the code, so the initial choice depends on the order of
                ' AvailableVATCodeLK.
                VATCode_VATCodeLK = AvailableVATCodeLK(0)
                RaisePropertyChanged(NameOf(VATCode_VATCodeLK))
            End If
            ' These notifications and PropertyModified run on every path, including the one where
            ' no code could be selected.
            RaisePropertyChanged(NameOf(VATCode_IsChecked))
            RaisePropertyChanged(NameOf(VATCode_Visible))
            PropertyModified(NameOf(VATCode_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            ' Hidden always hides and Visible always shows. Auto shows the field in every mode but
            ' View, where it shows only when a value is set: in View mode with VATCode Nothing the
            ' result is False, with a code set it is True. Any other enum value hides the field.
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not VATCode.HasValue Then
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

    ''' <summary>
    ''' The result is whatever UserDefinedToolTip gives for "VATCode"; there is no built-in fallback
    ''' text.
    ''' </summary>
    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("VATCode")
            If ToolTipText = "" Then
                ToolTipText = ""
            End If
            Return ToolTipText
        End Get
    End Property

    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' Text from UserGetFormattedValue takes priority; otherwise the rate uses the general
            ' format, so 0.2 displays as "0.2" with the current culture's decimal separator.
            If Not UserGetFormattedValue("VATRate", FormattedValue) Then
                FormattedValue = String.Format("{0}", VATRate)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblApplicationLine", "VATRate")>
    Public Property VATRate As Single
        Get
            ' Design mode returns 1; with no ItemModel the rate reads as 0, which the Auto
            ' visibility rule treats as empty.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATRate
            Else
                Return 0
            End If
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Single = ItemModel.VATRate
                ' The formatted text is notified with the value because VATRate_Formatted is
                ' recomputed from VATRate on each read.
                If ChangePropertyValue(ItemModel.VATRate, value, NameOf(VATRate)) Then
                    RaisePropertyChanged(NameOf(VATRate))
                    RaisePropertyChanged(NameOf(VATRate_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' As with VATCode, the flags and PropertyModified run whether or not the value
                ' changed.
                PropertyModified(NameOf(VATRate), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATRate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            ' Same rule as VATCode_Visible with zero counting as empty: under Auto in View mode a
            ' rate of 0 hides the field and 0.2 shows it; a negative rate counts as set.
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If VATRate = 0 Then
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

    Public ReadOnly Property VATRate_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("VATRate")
            If ToolTipText = "" Then
                ToolTipText = ""
            End If
            Return ToolTipText
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The "c" specifier uses the current culture's currency symbol and decimal digits, so
            ' 12.5 shows in that culture's currency form of 12.50 unless UserGetFormattedValue
            ' supplies text.
            If Not UserGetFormattedValue("VATValue", FormattedValue) Then
                FormattedValue = String.Format("{0:c}", VATValue)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblApplicationLine", "VATValue")>
    Public Property VATValue As Decimal
        Get
            ' Design mode returns 1D; a missing ItemModel reads as 0D.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATValue
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.VATValue
                ' The formatted text is notified with the value because it is recomputed from
                ' VATValue on each read.
                If ChangePropertyValue(ItemModel.VATValue, value, NameOf(VATValue)) Then
                    RaisePropertyChanged(NameOf(VATValue))
                    RaisePropertyChanged(NameOf(VATValue_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VATValue), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATValue", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty, so under Auto a line with VATValue 0D is hidden in
                        ' View mode and shown in every other mode.
                        If VATValue = 0D Then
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

    Public ReadOnly Property VATValue_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("VATValue")
            If ToolTipText = "" Then
                ToolTipText = ""
            End If
            Return ToolTipText
        End Get
    End Property

    <VSEditor("tblApplicationLine", "VenueContactID")>
    Public Property VenueContactID As Guid?
        Get
            ' Same read rule as VATCode: design mode gives a constant, and an unset model value or
            ' a missing ItemModel gives Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.VenueContactID.HasValue Then
                    Return ItemModel.VenueContactID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.VenueContactID
                ' Visibility is notified with the value because under Auto in View mode it depends
                ' on whether an ID is set.
                If ChangePropertyValue(ItemModel.VenueContactID, value, NameOf(VenueContactID)) Then
                    RaisePropertyChanged(NameOf(VenueContactID))
                    RaisePropertyChanged(NameOf(VenueContactID_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VenueContactID), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VenueContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VenueContactID", LabelDsc) Then
                ' The language fallback here is the spaced text "Venue Contact ID", while the VAT
                ' labels fall back to the key itself.
                LabelDsc = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property VenueContactID_IsChecked As Boolean
        Get
            ' Checked mirrors VenueContactID.HasValue rather than any stored flag.
            Return VenueContactID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = VenueContactID.HasValue
            ' Only unchecking acts on the value; setting True leaves VenueContactID as it is, so
            ' the box reads unchecked until an ID is assigned elsewhere.
            If Not value Then
                VenueContactID = Nothing
            End If
            RaisePropertyChanged(NameOf(VenueContactID_IsChecked))
            RaisePropertyChanged(NameOf(VenueContactID_Visible))
            PropertyModified(NameOf(VenueContactID_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property VenueContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as VATCode_Visible, keyed on whether an ID is set.
                        If Not VenueContactID.HasValue Then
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

    Public ReadOnly Property VenueContactID_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("VenueContactID")
            If ToolTipText = "" Then
                ToolTipText = ""
            End If
            Return ToolTipText
        End Get
    End Property

    <VSEditor("tblApplicationLine", "VenueName", MaxLength:=100)>
    Public Property VenueName As String
        Get
            ' Design mode returns fixed text; with no ItemModel the name reads as Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(VenueName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VenueName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely, as is any assignment when no ItemModel is
            ' present; an empty string is accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.VenueName
                If ChangePropertyValue(ItemModel.VenueName, value, NameOf(VenueName)) Then
                    RaisePropertyChanged(NameOf(VenueName))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VenueName), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VenueName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VenueName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so under Auto in View
                        ' mode both a null and an empty name hide the field, while a name of only
                        ' spaces shows it.
                        If VenueName = "" Then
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

    Public ReadOnly Property VenueName_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("VenueName")
            If ToolTipText = "" Then
                ToolTipText = ""
            End If
            Return ToolTipText
        End Get
    End Property

    <VSEditor("tblApplicationLine", "YoungCarer")>
    Public Property YoungCarer As Boolean
        Get
            ' Design mode and a missing ItemModel both read as False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.YoungCarer
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.YoungCarer
                ' Only YoungCarer is notified, since no other member here is computed from it.
                If ChangePropertyValue(ItemModel.YoungCarer, value, NameOf(YoungCarer)) Then
                    RaisePropertyChanged(NameOf(YoungCarer))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(YoungCarer), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property YoungCarer_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("YoungCarer", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property YoungCarer_Visible As Boolean
        Get
            ' A Boolean has no empty state, so Auto shows the field in every mode including View;
            ' only Hidden and unknown enum values hide it.
            Select Case UserCodeCheckVisibility("YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property YoungCarer_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("YoungCarer")
            If ToolTipText = "" Then
                ToolTipText = ""
            End If
            Return ToolTipText
        End Get
    End Property

    'Public fields for separate collections

    Public Property ApplicationLineContactConsentViewModelCollection As ApplicationLineContactConsentViewModelCollection
        Get
            ' The backing field holds the child collection created in the constructor; replacing
            ' it changes where the current child and new children are read and refreshed, and
            ' raises no notification.
            Return _ApplicationLineContactConsentViewModelCollection
        End Get
        Set(ByVal value As ApplicationLineContactConsentViewModelCollection)
            _ApplicationLineContactConsentViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Current child <see cref="ApplicationLineContactConsentViewModel"/> in <see cref="ApplicationLineContactConsentViewModelCollection"/>
    ''' </summary>
    ''' <value><inheritdoc cref="ApplicationLineContactConsentViewModel" path="summary"/></value>
    ''' <returns><inheritdoc cref="ApplicationLineContactConsentViewModel" path="summary"/></returns>
    Public Property CurrentApplicationLineContactConsentViewModel As ApplicationLineContactConsentViewModel
        Get
            ' The current child lives in the collection's CurrentListViewModel, so this property
            ' needs the collection the constructor creates.
            Return ApplicationLineContactConsentViewModelCollection.CurrentListViewModel
        End Get
        Set(Value As ApplicationLineContactConsentViewModel)
            ' The change is applied to the collection's current item, and this view model notifies
            ' its own property only when ChangePropertyValue reports a change.
            If ChangePropertyValue(ApplicationLineContactConsentViewModelCollection.CurrentListViewModel, Value, "") Then
                RaisePropertyChanged(NameOf(CurrentApplicationLineContactConsentViewModel))
            End If
        End Set
    End Property

    'Public fields for parent view models
    Public Shadows ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Hides the inherited member and reads through ParentCollection; the null-conditional
            ' gives Nothing when this view model has no parent collection.
            Return ParentCollection?.ParentUpdateableViewModel
        End Get
    End Property

    Public Shadows ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return ParentCollection?.ParentContainerViewModel
        End Get
    End Property

    Sub New(ParentCollection As ApplicationLineViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        ' Parameters are stored first because ParentCollection, the parent view model properties
        ' and the attach step below all read these fields.
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching appends this view model to the parent collection's VmList; with Attach False
        ' it is built but not listed, and its setters do not flag the collection as modified.
        If Attach = True Then
            'Add this view model to the relevant collection
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' Order matters from here: the child consent collection is created after the parent links
        ' are set, since it receives ParentUpdateableViewModel and ParentContainerViewModel, which
        ' read through ParentCollection, and InitialiseViewModel runs last, once all of these
        ' exist.
        ItemTypeDsc = "ApplicationLines"

        'Create Collection for child collection ApplicationLineContactConsent
        Me.ApplicationLineContactConsentViewModelCollection = New ApplicationLineContactConsentViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me, True)

        'Initialise View Model
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Add <see cref="ApplicationLineContactConsentViewModel">ApplicationLineContactConsentViewModel</see> object and underlying <see cref="ApplicationLineContactConsentModel">ApplicationLineContactConsentModel</see>
    ''' </summary>
    ''' <inheritdoc cref="IBaseViewModel.AddItem"/>
    Public Function AddApplicationLineContactConsent() As ApplicationLineContactConsentViewModel
        ' The model creates the new consent record first; the view model wrapping it is built with
        ' Attach True, so its own constructor appends it to the consent collection's VmList.
        Dim NewModel As ApplicationLineContactConsentModel = ItemModel.AddApplicationLineContactConsent()
        Dim NewViewModel As ApplicationLineContactConsentViewModel = New ApplicationLineContactConsentViewModel(ApplicationLineContactConsentViewModelCollection, True, NewModel, Nothing, True)
        ' This line is marked modified, then the consent list is refreshed with Last passed as the
        ' current-record choice.
        Modified = True
        ApplicationLineContactConsentViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return NewViewModel
    End Function
#Region "Collection Lookup Handling"

    'Collection Lookup Handling

    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            ' When a parent collection exists its list is returned, so every line in that
            ' collection shares one lookup list; the local field is used only for a view model
            ' with no parent collection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ActivityRateLK
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            ' The setter writes only the local field, which the getter reads only when there is no
            ' parent collection; a change notifies ActivityRate, the value bound to this lookup,
            ' not the list property.
            If ChangePropertyValue(m_ActivityRateLK, value, "") Then
                RaisePropertyChanged(NameOf(ActivityRate))
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            ' GetAvailableLK's result takes priority and is copied into a new list; otherwise the
            ' full lookup goes through FilterLookup keyed by the property name; when neither
            ' exists callers get Nothing and must check for it.
            Dim AvailableLK = GetAvailableLK(Of LKActivityRateViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf ActivityRateLK IsNot Nothing Then
                Return FilterLookup(Of LKActivityRateViewModel)(NameOf(ActivityRate), ActivityRateLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.BursaryLK
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            ' The property name is passed as the literal "Bursary", so it must be kept in step by
            ' hand with the property it names.
            If ChangePropertyValue(m_BursaryLK, value, "") Then
                RaisePropertyChanged("Bursary")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim AvailableLK = GetAvailableLK(Of LKBursaryViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf BursaryLK IsNot Nothing Then
                ' Same precedence as AvailableActivityRateLK, with the filter keyed by the literal
                ' "Bursary".
                Return FilterLookup(Of LKBursaryViewModel)("Bursary", BursaryLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            ' The parent collection's shared list wins over the local field, as with
            ' ActivityRateLK.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ExamBoardCentreLK
            Else
                Return m_ExamBoardCentreLK
            End If
        End Get
        Set(value As List(Of LKExamBoardCentreViewModel))
            If ChangePropertyValue(m_ExamBoardCentreLK, value, "") Then
                RaisePropertyChanged("ExamBoardCentre")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            ' Same precedence: GetAvailableLK, then the filtered full list, then Nothing.
            Dim AvailableLK = GetAvailableLK(Of LKExamBoardCentreViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf ExamBoardCentreLK IsNot Nothing Then
                Return FilterLookup(Of LKExamBoardCentreViewModel)("ExamBoardCentre", ExamBoardCentreLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ExamBoardGradeLK
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            ' A change notifies ExamBoardGrade, the bound value, rather than the list.
            If ChangePropertyValue(m_ExamBoardGradeLK, value, "") Then
                RaisePropertyChanged(NameOf(ExamBoardGrade))
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Dim AvailableLK = GetAvailableLK(Of LKExamBoardGradeViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf ExamBoardGradeLK IsNot Nothing Then
                Return FilterLookup(Of LKExamBoardGradeViewModel)(NameOf(ExamBoardGrade), ExamBoardGradeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.GenderLK
            Else
                Return m_GenderLK
            End If
        End Get
        Set(value As List(Of LKGenderViewModel))
            If ChangePropertyValue(m_GenderLK, value, "") Then
                RaisePropertyChanged(NameOf(Gender))
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
        Get
            ' Same precedence as the other Available lists; FilterLookup is keyed by the Gender
            ' property name.
            Dim AvailableLK = GetAvailableLK(Of LKGenderViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf GenderLK IsNot Nothing Then
                Return FilterLookup(Of LKGenderViewModel)(NameOf(Gender), GenderLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TortenixFormLK
            Else
                Return m_TortenixFormLK
            End If
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If ChangePropertyValue(m_TortenixFormLK, value, "") Then
                ' Notified by the literal "TortenixForm", which has to match that property's name
                ' by hand.
                RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Dim AvailableLK = GetAvailableLK(Of LKTortenixFormViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf TortenixFormLK IsNot Nothing Then
                Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            ' Follows the same pattern as the other lookups: the parent collection's list when one
            ' exists, the local field otherwise, and a change notifies ResourceGroup.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ResourceGroupLK
            Else
                Return m_ResourceGroupLK
            End If
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            If ChangePropertyValue(m_ResourceGroupLK, value, "") Then
                RaisePropertyChanged(NameOf(ResourceGroup))
            End If
        End Set
    End Property


#End Region

End Class
