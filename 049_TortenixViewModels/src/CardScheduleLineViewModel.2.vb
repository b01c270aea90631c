' Exposes one card schedule line to the UI: nullable Guid email fields with label, tooltip,
' visibility and check-box companions, form size, links to the parent record card and container,
' construction, the lookup view model, and read-only card schedule fields read through a lookup.
' Value getters read ItemModel first and fall back to the line lookup view model when no ItemModel
' is present. Setters write into ItemModel and raise modified flags on the model, the item and,
' when attached, the parent collection. Each label, tooltip, visibility and formatting property
' asks a User* override first and only then applies its built-in default.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class CardScheduleLineViewModel
Inherits ListModifyItemBaseViewModel

    Private EmailDataLoaded As Boolean = False

    ''' <summary>
    ''' Visibility has three tiers: a user-code override that forces the field hidden or shown, then
    ''' the default rule, and finally False for any enum value not matched by the three cases.
    ''' </summary>
    Public ReadOnly Property CardTransaction2FailedEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardTransaction2FailedEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' In Detail view an empty field is hidden, so a read-only detail screen
                        ' shows no blank row for it. In every other view mode the field stays
                        ' visible, empty or not.
                        If Not Me.CardTransaction2FailedEmail.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CardTransaction2FailedEmail_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(CardTransaction2FailedEmail))
            ' In VB a Nothing string also equals "", so both a missing and an empty user tooltip
            ' fall through to the built-in text.
            If ToolTipText = "" Then ToolTipText = "Enter CardTransaction2FailedEmail"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The getter resolves in a fixed order: design mode returns a fixed value without touching
    ''' ItemModel or the lookup; otherwise ItemModel wins when present; otherwise the line lookup
    ''' view model supplies the value by property name; with neither available the result is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransaction3FailedEmail")>
    Public Property CardTransaction3FailedEmail() As Guid?
        Get
            Dim Result As Guid?
            If Bootstrapper.isDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.CardTransaction3FailedEmail.HasValue Then
                        Result = ItemModel.CardTransaction3FailedEmail
                    Else
                        Result = Nothing
                    End If
                Else
                    ' This branch is reached only when ItemModel is Nothing.
                    ' LKCardScheduleLineViewModel is the cast of LKViewModel that
                    ' InitLookupViewModel fills, so without that call the result stays Nothing.
                    If Me.LKCardScheduleLineViewModel IsNot Nothing Then
                        Result = Me.LKCardScheduleLineViewModel.GetValue(Of Guid?)(NameOf(CardTransaction3FailedEmail))
                    Else
                        Result = Nothing
                    End If
                End If
            End If
            Return Result
        End Get
        Set(ByVal value As Guid?)
            ' The previous value is captured before ChangePropertyValue runs, because afterwards
            ' ItemModel already holds the new one and PropertyModified would receive the wrong old
            ' value.
            Dim OldValue As Guid? = ItemModel.CardTransaction3FailedEmail
            ' PropertyChanged for the value fires only when ChangePropertyValue reports True, but
            ' the modified flags below are set on every assignment, including one that repeats the
            ' current value.
            If ChangePropertyValue(Of Guid?)(ItemModel.CardTransaction3FailedEmail, value, NameOf(CardTransaction3FailedEmail)) Then RaisePropertyChanged(NameOf(CardTransaction3FailedEmail))
            ItemModel.MarkAsModified()
            ' Only an attached item flags its ParentCollection; an item built with Attach False
            ' marks itself alone, so the collection does not report unsaved changes for it.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The trailing True is passed on every call here, together with the property name and
            ' the value captured before the change.
            PropertyModified(Of Guid?)(NameOf(CardTransaction3FailedEmail), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_Label() As String
        Get
            Dim LabelContent As String = ""
            ' The user-defined description is used when UserGetLabelDsc returns True; otherwise
            ' the text comes from EnsembleViewModel.GetTextString using the field name as key and
            ' the spaced caption as default.
            If Not UserGetLabelDsc(NameOf(CardTransaction3FailedEmail), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("CardTransaction3FailedEmail", "Card Transaction 3Failed Email")
            End If
            Return LabelContent
        End Get
    End Property

    ''' <summary>
    ''' The check state is derived, not stored: it is True exactly when the Guid has a value.
    ''' </summary>
    Public Property CardTransaction3FailedEmail_IsChecked() As Boolean
        Get
            Return Me.CardTransaction3FailedEmail.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.CardTransaction3FailedEmail.HasValue
            ' Only unchecking acts, by clearing the Guid through the property setter, which also
            ' marks everything modified. Checking sets no Guid, so IsChecked reads back False
            ' until a value is assigned elsewhere.
            If Not value Then
                Me.CardTransaction3FailedEmail = Nothing
            End If
            RaisePropertyChanged(NameOf(CardTransaction3FailedEmail_IsChecked))
            ' Visible is re-announced because in Detail view it depends on HasValue, which
            ' unchecking may just have changed.
            RaisePropertyChanged(NameOf(CardTransaction3FailedEmail_Visible))
            ' OldValue is the HasValue state before the clear. For example, a set Guid unchecked
            ' reports True as the old value while the getter now returns False.
            PropertyModified(Of Boolean)(NameOf(CardTransaction3FailedEmail_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardTransaction3FailedEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' Same Detail-mode rule as the other email fields: hidden when this Guid
                        ' is Nothing, shown when it holds any value.
                        If Not Me.CardTransaction3FailedEmail.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(CardTransaction3FailedEmail))
            ' The default tooltip is the raw property name, used whenever no user tooltip text
            ' exists.
            If ToolTipText = "" Then ToolTipText = "Enter CardTransaction3FailedEmail"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Resolution mirrors CardTransaction3FailedEmail: design mode, then ItemModel, then the lookup
    ''' by name, then Nothing.
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransaction4FailedEmail")>
    Public Property CardTransaction4FailedEmail() As Guid?
        Get
            Dim Result As Guid?
            If Bootstrapper.isDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.CardTransaction4FailedEmail.HasValue Then
                        Result = ItemModel.CardTransaction4FailedEmail
                    Else
                        Result = Nothing
                    End If
                Else
                    If Me.LKCardScheduleLineViewModel IsNot Nothing Then
                        Result = Me.LKCardScheduleLineViewModel.GetValue(Of Guid?)(NameOf(CardTransaction4FailedEmail))
                    Else
                        Result = Nothing
                    End If
                End If
            End If
            Return Result
        End Get
        Set(ByVal value As Guid?)
            ' The old value is read straight from ItemModel, so this setter expects ItemModel to
            ' be present even though the getter allows it to be Nothing.
            Dim OldValue As Guid? = ItemModel.CardTransaction4FailedEmail
            If ChangePropertyValue(Of Guid?)(ItemModel.CardTransaction4FailedEmail, value, NameOf(CardTransaction4FailedEmail)) Then RaisePropertyChanged(NameOf(CardTransaction4FailedEmail))
            ItemModel.MarkAsModified()
            ' When Attached is True both the collection and the item are flagged; the item flag on
            ' the next line is set either way.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)(NameOf(CardTransaction4FailedEmail), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction4FailedEmail_Label() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetLabelDsc(NameOf(CardTransaction4FailedEmail), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("CardTransaction4FailedEmail", "Card Transaction 4Failed Email")
            End If
            Return LabelContent
        End Get
    End Property

    Public Property CardTransaction4FailedEmail_IsChecked() As Boolean
        Get
            Return Me.CardTransaction4FailedEmail.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.CardTransaction4FailedEmail.HasValue
            If Not value Then
                ' Clearing goes through the property setter rather than ItemModel directly, so
                ' change notification and the modified flags still happen.
                Me.CardTransaction4FailedEmail = Nothing
            End If
            RaisePropertyChanged(NameOf(CardTransaction4FailedEmail_IsChecked))
            ' The Visible notification matters in Detail view, where a cleared Guid makes this
            ' field hidden.
            RaisePropertyChanged(NameOf(CardTransaction4FailedEmail_Visible))
            PropertyModified(Of Boolean)(NameOf(CardTransaction4FailedEmail_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction4FailedEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardTransaction4FailedEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' A Nothing Guid hides the field in Detail view; any value, including one
                        ' supplied from the lookup, shows it.
                        If Not Me.CardTransaction4FailedEmail.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CardTransaction4FailedEmail_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(CardTransaction4FailedEmail))
            If ToolTipText = "" Then ToolTipText = "Enter CardTransaction4FailedEmail"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Same resolution chain as the other email Guid fields; the VSEditor attribute ties it to the
    ''' CardTransactionSuccessEmail column of tblCardScheduleLine.
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransactionSuccessEmail")>
    Public Property CardTransactionSuccessEmail() As Guid?
        Get
            Dim Result As Guid?
            If Bootstrapper.isDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.CardTransactionSuccessEmail.HasValue Then
                        Result = ItemModel.CardTransactionSuccessEmail
                    Else
                        Result = Nothing
                    End If
                Else
                    If Me.LKCardScheduleLineViewModel IsNot Nothing Then
                        Result = Me.LKCardScheduleLineViewModel.GetValue(Of Guid?)(NameOf(CardTransactionSuccessEmail))
                    Else
                        Result = Nothing
                    End If
                End If
            End If
            Return Result
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = ItemModel.CardTransactionSuccessEmail
            ' ChangePropertyValue receives the model field, the new value and the property name;
            ' its Boolean result only gates the PropertyChanged event.
            If ChangePropertyValue(Of Guid?)(ItemModel.CardTransactionSuccessEmail, value, NameOf(CardTransactionSuccessEmail)) Then RaisePropertyChanged(NameOf(CardTransactionSuccessEmail))
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid?)(NameOf(CardTransactionSuccessEmail), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransactionSuccessEmail_Label() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetLabelDsc(NameOf(CardTransactionSuccessEmail), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("CardTransactionSuccessEmail", "Card Transaction Success Email")
            End If
            Return LabelContent
        End Get
    End Property

    Public Property CardTransactionSuccessEmail_IsChecked() As Boolean
        Get
            Return Me.CardTransactionSuccessEmail.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.CardTransactionSuccessEmail.HasValue
            If Not value Then
                ' Unchecking is the only path that clears the success email from this check-box
                ' property.
                Me.CardTransactionSuccessEmail = Nothing
            End If
            RaisePropertyChanged(NameOf(CardTransactionSuccessEmail_IsChecked))
            RaisePropertyChanged(NameOf(CardTransactionSuccessEmail_Visible))
            PropertyModified(Of Boolean)(NameOf(CardTransactionSuccessEmail_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransactionSuccessEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardTransactionSuccessEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' With UseDefault in Detail view an absent success email hides the row;
                        ' Visible and NotVisible overrides bypass this check.
                        If Not Me.CardTransactionSuccessEmail.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CardTransactionSuccessEmail_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(CardTransactionSuccessEmail))
            If ToolTipText = "" Then ToolTipText = "Enter CardTransactionSuccessEmail"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' A positive user width wins; zero or any negative value falls back to 800. For example,
    ''' UserGetFormWidth returning 0 gives 800, returning 1024 gives 1024. UserGetFormWidth is
    ''' called twice, once to test and once to return.
    ''' </summary>
    Public ReadOnly Property FormWidth() As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Height follows the same rule: 0 or -5 from UserGetFormHeight gives 800, 600 gives 600.
    ''' </summary>
    Public ReadOnly Property FormHeight() As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 800
            End If
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKCardScheduleLineViewModel)

    ''' <summary>
    ''' Typed view of the base LKViewModel. CType returns Nothing when LKViewModel is Nothing and
    ''' throws InvalidCastException if it holds any other lookup type.
    ''' </summary>
    Public ReadOnly Property LKCardScheduleLineViewModel() As LKCardScheduleLineViewModel
        Get
            Return CType(LKViewModel, LKCardScheduleLineViewModel)
        End Get
    End Property

#Region "Parent Collection and other parent Properties"

    '**** Added property to replace (old) EnsembleViewModel.ActiveRecordCard
    '**** which btw was not a good way of getting the Active Record Card
    Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            ' Returns Nothing instead of throwing for an item built without a collection, so
            ' callers must check the result.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    '**** Added property to replace (old) EnsembleViewModel.ActiveContainer
    '**** which btw was not a good way of getting the Active Container
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' Null-guarded in the same way; the container comes from the collection, not from the
            ' item.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "Constructors"


    ''' <summary>
    ''' ParentCollection and Attached are assigned first because ViewModelInitialisation and every
    ''' setter read them.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As CardScheduleLineViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach

        'After creating the item then add it to the Parent Collection.
        If Attach Then
            ' Attaching adds the item to the collection's vmList before initialisation, so the
            ' list already contains it while the menu toolbar is being defined.
            Me.ParentCollection.vmList.Add(Me)
        End If
        ' Runs for attached and detached items alike.
        ViewModelInitialisation()
    End Sub

#End Region


    Private Sub ViewModelInitialisation()

        ' Every new item opens on the first tab.
        SelectedTabIndex = 0

        ItemTypeDsc = "CardScheduleLines"
        '** Skip this if in DesignMode to avoid design-time XAML errors
        If Not Bootstrapper.isDesignMode Then
            ' DefineMenuToolBar is skipped at design time so the XAML designer can build the view
            ' without it.
            DefineMenuToolBar()
        End If
    End Sub

#Region "Load Linked VMs"

    ''' <summary>
    ''' Overrides the base hook with no work, so this item loads no linked tables when the base
    ''' class calls it.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

#End Region

#Region " LOOKUP CONTROL "

    ''' <summary>
    ''' Builds the line lookup with a fresh LKCardScheduleLineModel and stores it in LKViewModel,
    ''' where the LKCardScheduleLineViewModel property reads it back and the email getters use it
    ''' when ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        '** Lookup
        Dim vm As New LKCardScheduleLineViewModel
        vm.LKCardScheduleLineModel = New LKCardScheduleLineModel
        LKViewModel = vm
    End Sub

#End Region

#Region " LOOKUP Card_Schedule TABLE"


    ''' <summary>
    ''' Gets/Sets the Master CardSchedule_CardScheduleLK object.
    ''' </summary>
    Public Property CardSchedule_CardScheduleLK() As LKCardScheduleViewModel
        Get
            ' Work is considered only when CardSchedule is not Nothing and the cached lookup is
            ' missing or carries a different ID.
            If Me.CardSchedule <> Nothing Then
                '** If Lookup is not loaded or if its not the correct record then reload it.
                If m_CardSchedule_CardScheduleLK Is Nothing OrElse m_CardSchedule_CardScheduleLK.ID <> Me.CardSchedule Then
                    ' The task is started on the thread pool and not awaited, so the getter never
                    ' blocks on it.
                    System.Threading.Tasks.Task.Run(
                         Async Function()
                         End Function)
                End If
            End If
            ' The backing field is returned as it stands at this moment, whether or not its ID
            ' matches CardSchedule, and it may be Nothing.
            Return m_CardSchedule_CardScheduleLK
        End Get
        Set(ByVal value As LKCardScheduleViewModel)
            ' The field is stored first, so assigning Nothing clears the cached lookup while
            ' leaving CardSchedule untouched.
            m_CardSchedule_CardScheduleLK = value
            If m_CardSchedule_CardScheduleLK IsNot Nothing Then
                ' CardSchedule is rewritten only when the ID actually differs, so re-assigning the
                ' same lookup raises no modified flags.
                If Me.CardSchedule <> m_CardSchedule_CardScheduleLK.ID Then
                    Me.CardSchedule = m_CardSchedule_CardScheduleLK.ID
                    '** Check before setting these properties, we have to avoid using these on the forms.
                    If Me.Attached Then
                        ' Unlike the email setters, exactly one flag is raised here: the
                        ' collection when attached, otherwise the item.
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    '''<summary>
    '''  Returns the DisplayName value from the LKCardScheduleViewModel object.
    '''</summary>
    Public ReadOnly Property CardSchedule_DisplayName() As String
        Get
            ' Each CardSchedule_* value below reads through the CardSchedule_CardScheduleLK
            ' getter, so it shows whatever lookup is cached at that moment.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Dim vm As LKCardScheduleViewModel = Me.CardSchedule_CardScheduleLK
            ' A missing lookup yields a Nothing string, not an empty one.
            If vm Is Nothing Then Return Nothing
            Return vm.DisplayName
        End Get
    End Property

    '''<summary>
    '''  Returns the InvoiceTransID value from the LKCardScheduleViewModel object.
    '''</summary>
    <VSEditor("tblCardSchedule", "InvoiceTransID")>
    Public ReadOnly Property CardSchedule_InvoiceTransID() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm As LKCardScheduleViewModel = Me.CardSchedule_CardScheduleLK
            ' For a Guid return type, Nothing converts to the default Guid rather than a null.
            If vm Is Nothing Then Return Nothing
            Return vm.InvoiceTransID
        End Get
    End Property


    Public ReadOnly Property CardSchedule_InvoiceTransID_Label() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetLabelDsc(NameOf(CardSchedule_InvoiceTransID), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return LabelContent
        End Get
    End Property

    Public ReadOnly Property CardSchedule_InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardSchedule_InvoiceTransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Under UseDefault this field is shown in every view mode, empty or not; only
                    ' a user override can hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then

                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    '''<summary>
    '''  Returns the TotalDue value from the LKCardScheduleViewModel object.
    '''</summary>
    <VSEditor("tblCardSchedule", "TotalDue")>
    Public ReadOnly Property CardSchedule_TotalDue() As Decimal
        Get
            ' At design time a fixed 1 is returned so currency formatting has a non-zero amount to
            ' show.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim vm As LKCardScheduleViewModel = Me.CardSchedule_CardScheduleLK
            ' For Decimal, Nothing becomes 0, so a missing lookup reads as a zero total.
            If vm Is Nothing Then Return Nothing
            Return vm.TotalDue
        End Get
    End Property


    Public ReadOnly Property CardSchedule_TotalDue_Formatted() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetFormattedValue(NameOf(CardSchedule_TotalDue), LabelContent) Then
                ' The "c" format uses the current culture's currency symbol, separators and
                ' decimals; for example 1234.5 shows as "$1,234.50" under en-US.
                LabelContent = String.Format("{0:c}", Me.CardSchedule_TotalDue)
            End If
            Return LabelContent
        End Get
    End Property


    Public ReadOnly Property CardSchedule_TotalDue_Label() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetLabelDsc(NameOf(CardSchedule_TotalDue), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("TotalDue", "Total Due")
            End If
            Return LabelContent
        End Get
    End Property

    Public ReadOnly Property CardSchedule_TotalDue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardSchedule_TotalDue))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' Zero hides the row in Detail view, which covers both a real zero total
                        ' and a missing lookup.
                        If Me.CardSchedule_TotalDue = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    '''<summary>
    '''  Returns the DueBy value from the LKCardScheduleViewModel object.
    '''</summary>
    <VSEditor("tblCardSchedule", "DueBy")>
    Public ReadOnly Property CardSchedule_DueBy() As Date
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            Dim vm As LKCardScheduleViewModel = Me.CardSchedule_CardScheduleLK
            ' For Date, Nothing becomes the default DateTime value, which the visibility check
            ' below treats as empty.
            If vm Is Nothing Then Return Nothing
            Return vm.DueBy
        End Get
    End Property


    Public ReadOnly Property CardSchedule_DueBy_Formatted() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetFormattedValue(NameOf(CardSchedule_DueBy), LabelContent) Then
                ' The pattern gives a two-digit day, the month abbreviation from the UI culture
                ' and a two-digit year, separated by hyphens.
                LabelContent = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CardSchedule_DueBy)
            End If
            Return LabelContent
        End Get
    End Property


    Public ReadOnly Property CardSchedule_DueBy_Label() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetLabelDsc(NameOf(CardSchedule_DueBy), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("DueBy", "Due By")
            End If
            Return LabelContent
        End Get
    End Property

    Public ReadOnly Property CardSchedule_DueBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardSchedule_DueBy))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' Comparing a Date with Nothing tests for the default DateTime, so a
                        ' missing lookup hides the date in Detail view.
                        If Me.CardSchedule_DueBy = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    '''<summary>
    '''  Returns the Notes value from the LKCardScheduleViewModel object.
    '''</summary>
    <VSEditor("tblCardSchedule", "Notes", MaxLength:=255)>
    Public ReadOnly Property CardSchedule_Notes() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
            Dim vm As LKCardScheduleViewModel = Me.CardSchedule_CardScheduleLK
            ' A missing lookup gives Nothing, which the Detail-mode visibility check treats the
            ' same as empty text.
            If vm Is Nothing Then Return Nothing
            Return vm.Notes
        End Get
    End Property


    Public ReadOnly Property CardSchedule_Notes_Label() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetLabelDsc(NameOf(CardSchedule_Notes), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return LabelContent
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardSchedule_Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' VB string equality treats Nothing as "", so both empty notes and a
                        ' missing lookup hide the row in Detail view.
                        If Me.CardSchedule_Notes = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    '''<summary>
    '''  Returns the Debtor value from the LKCardScheduleViewModel object.
    '''</summary>
    <VSEditor("tblCardSchedule", "Debtor")>
    Public ReadOnly Property CardSchedule_Debtor() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm As LKCardScheduleViewModel = Me.CardSchedule_CardScheduleLK
            If vm Is Nothing Then Return Nothing
            ' Reads Debtor straight from the lookup; the Guid is not resolved to a name here.
            Return vm.Debtor
        End Get
    End Property


    Public ReadOnly Property CardSchedule_Debtor_Label() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetLabelDsc(NameOf(CardSchedule_Debtor), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return LabelContent
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardSchedule_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then

                        ' Debtor, like InvoiceTransID, has no emptiness test, so under UseDefault
                        ' it is always shown.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    '''<summary>
    '''  Returns the Status value from the LKCardScheduleViewModel object.
    '''</summary>
    <VSEditor("tblCardSchedule", "Status", MaxLength:=1)>
    Public ReadOnly Property CardSchedule_Status() As String
        Get
            ' Design mode returns "A", which the formatter below shows as Active.
            If Bootstrapper.IsDesignMode = True Then Return "A"
            Dim vm As LKCardScheduleViewModel = Me.CardSchedule_CardScheduleLK
            If vm Is Nothing Then Return Nothing
            Return vm.Status
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Status_Formatted() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetFormattedValue(NameOf(CardSchedule_Status), LabelContent) Then
                ' A Nothing status and any code outside the five listed ones both format as an
                ' empty string. For example, "P" shows Processing and "X" shows nothing.
                If Me.CardSchedule_Status Is Nothing Then
                    LabelContent = ""
                Else
                    Select Case Me.CardSchedule_Status
                        Case "A"
                            LabelContent = "Active"
                        Case "C"
                            LabelContent = "Cancelled"
                        Case "E"
                            LabelContent = "End of SChedule"
                        Case "H"
                            LabelContent = "Hold"
                        Case "P"
                            LabelContent = "Processing"
                        Case Else
                            LabelContent = ""
                    End Select
                End If
            End If
            Return LabelContent
        End Get
    End Property


    Public ReadOnly Property CardSchedule_Status_Label() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetLabelDsc(NameOf(CardSchedule_Status), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return LabelContent
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardSchedule_Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' Under UseDefault in Detail view an empty or Nothing status hides the
                        ' row, even when the formatted text would also be empty.
                        If Me.CardSchedule_Status = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    '''<summary>
    '''  Returns the CustomerRef value from the LKCardScheduleViewModel object.
    '''</summary>
    <VSEditor("tblCardSchedule", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property CardSchedule_CustomerRef() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CustomerRef Value)"
            Dim vm As LKCardScheduleViewModel = Me.CardSchedule_CardScheduleLK
            If vm Is Nothing Then Return Nothing
            Return vm.CustomerRef
        End Get
    End Property


    Public ReadOnly Property CardSchedule_CustomerRef_Label() As String
        Get
            Dim LabelContent As String = ""
            If Not UserGetLabelDsc(NameOf(CardSchedule_CustomerRef), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            End If
            Return LabelContent
        End Get
    End Property

    Public ReadOnly Property CardSchedule_CustomerRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardSchedule_CustomerRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' An empty or Nothing customer reference hides the row in Detail view
                        ' only; list views still show it.
                        If Me.CardSchedule_CustomerRef = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''  Returns the CardTransRef value from the LKCardScheduleViewModel object.
    '''</summary>
    <VSEditor("tblCardSchedule", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property CardSchedule_CardTransRef() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CardTransRef Value)"
            Dim vm As LKCardScheduleViewModel = Me.CardSchedule_CardScheduleLK
            If vm Is Nothing Then Return Nothing
            ' Returns Nothing when no lookup is cached, and the design-mode text otherwise never
            ' reaches the lookup.
            Return vm.CardTransRef
        End Get
    End Property


    Public ReadOnly Property CardSchedule_CardTransRef_Label() As String
        Get
            Dim LabelContent As String = ""
            ' The label key is the bare column name, so the text can be overridden through
            ' EnsembleViewModel.GetTextString without the CardSchedule_ prefix.
            If Not UserGetLabelDsc(NameOf(CardSchedule_CardTransRef), LabelContent) Then
                LabelContent = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            End If
            Return LabelContent
        End Get
    End Property

#End Region
End Class
