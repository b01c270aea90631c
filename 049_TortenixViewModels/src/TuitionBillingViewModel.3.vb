Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.ComponentModel
Imports System.Collections.ObjectModel

''' <summary>TuitionBillingViewModel ViewModel</summary>
Partial Public Class TuitionBillingViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Model Properties"
#Region "VATRate"

  ''' <summary>ToolTip property for the VATRate</summary>
  Public ReadOnly Property VATRate_ToolTip As String
    Get
      ' VB compares a Nothing string as equal to "", so a missing tooltip from
      ' UserDefinedToolTip also falls back to the default text.
      Dim result As String = UserDefinedToolTip("VATRate")

      'Default ToolTip if none defined
      If result = "" Then result = "Enter VATRate"

      Return result
    End Get
  End Property

#End Region 'VATRate
#Region "VATValue"

  ''' <summary>Formatted property for the VATValue</summary>
  Public ReadOnly Property VATValue_Formatted As String
    Get
      ' UserGetFormattedValue fills result when an override exists. Otherwise {0:c} applies the
      ' current culture's currency format, e.g. 12.5 gives £12.50 under en-GB.
      Dim result As String = ""

      'Check for an override
      If Not UserGetFormattedValue("VATValue", result) Then
        'If no overriden function, return the default Formatted value
        result = String.Format("{0:c}", VATValue)
      End If

      Return result
    End Get
  End Property

#Region "VM Property"
  <VSEditor("tblTuitionBilling", "VATValue")>
  Public Property VATValue As Decimal
    Get

      'Check the Design Mode
      If Bootstrapper.isDesignMode Then Return 1

      'Get the value from the Model if it exists
      If ItemModel IsNot Nothing Then
        ' ItemModel wins over the LK view model whenever both exist. Design mode has already
        ' returned 1 before either is checked.
        Return ItemModel.VATValue

      ElseIf LKTuitionBillingViewModel IsNot Nothing Then

        ' With no ItemModel the value comes from the LK view model. With neither, Nothing
        ' converts to 0 for Decimal, which VATValue_Visible treats as no value in display mode.
        Return LKTuitionBillingViewModel.GetValue(Of Decimal)("VATValue")

      Else

        'Default Value if Model and LKViewModel do not yet exist
        Return Nothing

      End If

    End Get
    Set(ByVal value As Decimal)

      ' The old value is read before ChangePropertyValue updates ItemModel, so PropertyModified
      ' receives the prior amount. Unlike the getter, the setter has no fallback, and ItemModel
      ' must exist before VATValue is assigned.
      Dim oldValue = ItemModel.VATValue

      ' Change notifications go out only when ChangePropertyValue reports a change, but the
      ' modified flags below are set regardless. Assigning the amount already held still flags
      ' the row and, when attached, its collection.
      If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
        RaisePropertyChanged("VATValue")

        '** Formatted
        RaisePropertyChanged("VATValue_Formatted")
      End If

      'Mark as Modified
      ItemModel.MarkAsModified()

      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True

      PropertyModified("VATValue", oldValue, True)


    End Set
  End Property
#End Region

  ''' <summary>Label property for the VATValue</summary>
  Public ReadOnly Property VATValue_Label As String
    Get
      ' An override from UserGetLabelDsc wins, and only without one is the text taken from
      ' EnsembleViewModel.GetTextString.
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("VATValue", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("VATValue", "VATValue")
      End If

      Return result
    End Get
  End Property

  ''' <summary>Visible property for the VATValue</summary>
  Public ReadOnly Property VATValue_Visible As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            'Hide if no value has been entered
            If Me.VATValue = 0 Then
              ' A VAT amount of exactly 0 counts as not entered, so a line with 0 VAT shows no
              ' VAT field when only displaying.
              Return False
            Else
              Return True
            End If
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      ' Reached only when UserCodeCheckVisibility returns something other than the three cases
      ' above, and the field is then hidden.
      Return False
    End Get
  End Property

  ''' <summary>ToolTip property for the VATValue</summary>
  Public ReadOnly Property VATValue_ToolTip As String
    Get
      ' A Nothing or empty result from UserDefinedToolTip falls back to the default text.
      Dim result As String = UserDefinedToolTip("VATValue")

      'Default ToolTip if none defined
      If result = "" Then result = "Enter VATValue"

      Return result
    End Get
  End Property

#End Region 'VATValue
#Region "Package"

#Region "VM Property"
  <VSEditor("tblTuitionBilling", "Package")>
  Public Property Package As System.Nullable(Of Guid)
    Get

      'Check the Design Mode
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      'Get the value from the Model if it exists
      If ItemModel IsNot Nothing Then
        ' In design mode the getter has already returned Guid.Empty, which as a Nullable has a
        ' value, so Package_IsChecked reads True there.
        Return ItemModel.Package

      ElseIf LKTuitionBillingViewModel IsNot Nothing Then

        Return LKTuitionBillingViewModel.GetValue(Of System.Nullable(Of Guid))("Package")

      Else

        'Default Value if Model and LKViewModel do not yet exist
        Return Nothing

      End If

    End Get
    Set(ByVal value As System.Nullable(Of Guid))

      ' As with VATValue, ItemModel must exist here, and the old value is taken before the
      ' change so PropertyModified sees it.
      Dim oldValue = ItemModel.Package

      ' Only Package itself is notified here. Package_IsChecked raises its own dependants when
      ' it is used to clear the value.
      If ChangePropertyValue(ItemModel.Package, value, "Package") Then
        RaisePropertyChanged("Package")

      End If

      'Mark as Modified
      ItemModel.MarkAsModified()

      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True

      PropertyModified("Package", oldValue, True)


    End Set
  End Property
#End Region

  ''' <summary>Label property for the Package</summary>
  Public ReadOnly Property Package_Label As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("Package", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("Package", "Package")
      End If

      Return result
    End Get
  End Property

#End Region 'Package
#End Region 'Model

  ''' <summary>IsChecked property for the Package</summary>
  Public Property Package_IsChecked As Boolean
    Get
      ' Checked means Package holds a value, so the box can only become checked by choosing a
      ' Package.
      Return Me.Package.HasValue
    End Get
    Set(value As Boolean)
      ' Captured before Package is cleared so PropertyModified sees the prior checked state.
      Dim oldValue = Me.Package.HasValue

      ' Unchecking goes through the Package setter, which flags the row modified even if Package
      ' was already empty. Checking changes nothing, so the getter keeps returning False until a
      ' Package is set.
      If Not value Then
        'Unchecked  (Value should be null)
        Package = Nothing
      Else
        'Checked
        'Do nothing, leave value as is
      End If

      RaisePropertyChanged("Package_IsChecked")
      ' Package_Visible depends on Package.HasValue in display mode, so it is refreshed when the
      ' box clears the value.
      RaisePropertyChanged("Package_Visible")

      Me.PropertyModified("Package_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>Visible property for the Package</summary>
  Public ReadOnly Property Package_Visible As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("Package")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            'If no value has been assign then invisible (nullable ID value)
            If Not Me.Package.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get
  End Property

  ''' <summary>ToolTip property for the Package</summary>
  Public ReadOnly Property Package_ToolTip As String
    Get
      ' A Nothing or empty result from UserDefinedToolTip falls back to the default text.
      Dim result As String = UserDefinedToolTip("Package")

      'Default ToolTip if none defined
      If result = "" Then result = "Enter Package"

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Width of form based on Code Studio property, if supplied, else set a minimum width
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property FormWidth As Integer
    Get

      ' UserGetFormWidth is called twice here, and any value of 0 or less gives 800.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If

    End Get
  End Property

  ''' <summary>
  ''' Height of form based on Code Studio property, if supplied, height of 0 means expand with content
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property FormHeight As Integer
    Get

      ' Any value of 0 or less from UserGetFormHeight gives a fixed 830.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 830
      End If

    End Get
  End Property

  Private Property vmLK As ObservableCollection(Of ILKTuitionBillingViewModel)

  ''' <summary>
  ''' Link to the LKTuitionBillingViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property LKTuitionBillingViewModel() As LKTuitionBillingViewModel
    Get
      ' CType gives Nothing when LKViewModel is Nothing, and throws InvalidCastException if it
      ' holds a view model of another type.
      Return CType(Me.LKViewModel, LKTuitionBillingViewModel)
    End Get
  End Property

#Region "Parent Records"

  ''' <summary>
  ''' Link the ParentRecordCardViewModel through ParentCollection
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
    Get
      ' A row built with a Nothing collection has no parent record card, so callers must allow
      ' Nothing.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentRecordCardViewModel
      End If
    End Get
  End Property

  ''' <summary>
  ''' Link the ParentContainerViewModel through ParentCollection
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      ' A row built with a Nothing collection has no parent container, so callers must allow
      ' Nothing.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

#End Region 'Parent Records

  ''' <summary>Constructor</summary>
  Public Sub New(ParentCollection As TuitionBillingViewModelCollection, Attach As Boolean)
    'Setup the Parent Record and Parent Items
    Me.ParentCollection = ParentCollection

    'Setup the 'LiveScope'
    Me.Attached = Attach

    'Add to the Parent Collection
    If Attach Then Me.ParentCollection.vmList.Add(Me)

    'Perform the View Model Initialisation
    ViewModelInitialisation()

  End Sub

  ''' <summary>
  ''' Toolbars are defined only outside design mode. SelectedTabIndex 0 opens the item on its
  ''' first tab.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    'Set Initial Values
    Me.SelectedTabIndex = 0
    Me.ItemTypeDsc = "TuitionBillings"

    'Setup the Toolbars
    If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()


  End Sub

  Protected Overrides Sub LoadLinkedTables()

    'Get the Linked Read only Lookup Tables (i.e. where the table is joined by a ID to ID link)

  End Sub


  Protected Overrides Sub InitLookupViewModel()

    'Initialise the LKViewModel, which holds details of Join Records and any Look up items on this table
    'The LKTuitionBillingViewModel is already defined within the partial class LKTuitionBilling_BaseViewModel

    'Initialise the LKTuitionBillingViewModel from the base class
    LKViewModel = New LKTuitionBillingViewModel
    ' The model is attached straight after the view model is created, so the LKViewModel set
    ' here always carries an LKTuitionBillingModel.
    CType(LKViewModel, LKTuitionBillingViewModel).LKTuitionBillingModel = New LKTuitionBillingModel

  End Sub

  ''' <summary>
  ''' Access to the full Recordset, stored in and filled directly from the list held by the VM Collection
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property ActivityRateLK() As List(Of LKActivityRateViewModel)
    Get

      'Get the value from the collection view model if it exists
      If Me.ParentCollection IsNot Nothing Then
        ' The setter writes only m_ActivityRateLK, which this getter reads only when the row has
        ' no ParentCollection. Rows in a collection all share the collection's list.
        Return Me.ParentCollection.ActivityRateLK

        'Else from this object (it should be impossible for the next line to be executed)
      Else
        Return m_ActivityRateLK

      End If

    End Get
    Set(ByVal value As List(Of LKActivityRateViewModel))

      If ChangePropertyValue(m_ActivityRateLK, value, "") Then
        RaisePropertyChanged("ActivityRate")
      End If

    End Set
  End Property

  ''' <summary>
  ''' Return the Available Recordset, filtered on the Exclude Filter Flag
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property AvailableActivityRateLK() As List(Of LKActivityRateViewModel)
    Get

      'In Adopt mode, even though the Parent List is filtered on ActivityRate, we still want 
      'access to the full list, so pick up directly from the collection

      'First, check if there is a Custom Collection Return Function defined
      Dim AvailableLK = Me.GetAvailableLK(Of LKActivityRateViewModel)()
      ' A non-Nothing list from GetAvailableLK wins, even when empty. Otherwise the items that are
      ' not archived are kept. ToList
      ' builds a new list on each read, so changing it leaves the shared list untouched.
      If AvailableLK IsNot Nothing Then
        'Return the list returned from the Custom Collection Return Function
        Return AvailableLK.ToList

      ElseIf Me.ActivityRateLK IsNot Nothing Then
        'Return the Parent Collection Look up list without its archived entries
        Return Me.ActivityRateLK.Where(Function(LK) Not LK.Archive).ToList()
      Else
        ' With neither list available the caller gets Nothing, not an empty list.
        Return Nothing
      End If

    End Get
  End Property

  ''' <summary>
  ''' Access to the full Recordset, stored in and filled directly from the list held by the VM Collection
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property BursaryLK() As List(Of LKBursaryViewModel)
    Get

      'Get the value from the collection view model if it exists
      If Me.ParentCollection IsNot Nothing Then
        ' As for ActivityRateLK, the setter's field is read only when there is no
        ' ParentCollection, and rows in a collection share its list.
        Return Me.ParentCollection.BursaryLK

        'Else from this object (it should be impossible for the next line to be executed)
      Else
        Return m_BursaryLK

      End If

    End Get
    Set(ByVal value As List(Of LKBursaryViewModel))

      If ChangePropertyValue(m_BursaryLK, value, "") Then
        RaisePropertyChanged("Bursary")
      End If

    End Set
  End Property

  ''' <summary>
  ''' Return the Available Recordset, filtered on the Exclude Filter Flag
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property AvailableBursaryLK() As List(Of LKBursaryViewModel)
    Get

      'In Adopt mode, even though the Parent List is filtered on Bursary, we still want 
      'access to the full list, so pick up directly from the collection

      'First, check if there is a Custom Collection Return Function defined
      Dim AvailableLK = Me.GetAvailableLK(Of LKBursaryViewModel)()
      ' Same order as for activity rates: a custom list wins even when empty, then the filtered
      ' shared list as a new copy, and Nothing when neither exists.
      If AvailableLK IsNot Nothing Then
        'Return the list returned from the Custom Collection Return Function
        Return AvailableLK.ToList

      ElseIf Me.BursaryLK IsNot Nothing Then
        'Return the Parent Collection Look up list without its archived entries
        Return Me.BursaryLK.Where(Function(LK) Not LK.Archive).ToList()
      Else
        Return Nothing
      End If

    End Get
  End Property

  ''' <summary>
  ''' Access to the full Recordset, stored in and filled directly from the list held by the VM Collection
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property RemissionLK() As List(Of LKRemissionViewModel)
    Get

      'Get the value from the collection view model if it exists
      If Me.ParentCollection IsNot Nothing Then
        ' As for ActivityRateLK, the setter's field is read only when there is no
        ' ParentCollection, and rows in a collection share its list.
        Return Me.ParentCollection.RemissionLK

        'Else from this object (it should be impossible for the next line to be executed)
      Else
        Return m_RemissionLK

      End If

    End Get
    Set(ByVal value As List(Of LKRemissionViewModel))

      If ChangePropertyValue(m_RemissionLK, value, "") Then
        RaisePropertyChanged("Remission")
      End If

    End Set
  End Property

  ''' <summary>
  ''' Return the Available Recordset, filtered on the Exclude Filter Flag
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property AvailableRemissionLK() As List(Of LKRemissionViewModel)
    Get

      'In Adopt mode, even though the Parent List is filtered on Remission, we still want 
      'access to the full list, so pick up directly from the collection

      'First, check if there is a Custom Collection Return Function defined
      Dim AvailableLK = Me.GetAvailableLK(Of LKRemissionViewModel)()
      ' Same order as for activity rates: a custom list wins even when empty, then the filtered
      ' shared list as a new copy, and Nothing when neither exists.
      If AvailableLK IsNot Nothing Then
        'Return the list returned from the Custom Collection Return Function
        Return AvailableLK.ToList

      ElseIf Me.RemissionLK IsNot Nothing Then
        'Return the Parent Collection Look up list without its archived entries
        Return Me.RemissionLK.Where(Function(LK) Not LK.Archive).ToList()
      Else
        Return Nothing
      End If

    End Get
  End Property

  ''' <summary>
  ''' Return and set the LKViewModel object 
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property TuitionApplicant_TuitionApplicantLK() As LKTuitionApplicantViewModel
    Get

      'Retrieve the Join record automatically if the child object has been set but not retrieved
      '  (prevent object retrieval if the ID matches, as it has already been retrieved)
      If Me.TuitionApplicant <> Nothing Then
        ' Each read while the cache is empty or holds a different applicant queues its own
        ' fetch. Nothing marks a fetch as pending, so repeated reads before the first one
        ' finishes start more fetches for the same ID. Inside the task the ID is read again and
        ' checked after the fetch, so a result for an applicant that was replaced mid-fetch is
        ' dropped.
        If Me.m_TuitionApplicant_TuitionApplicantLK Is Nothing OrElse
                           Me.m_TuitionApplicant_TuitionApplicantLK.ID <> Me.TuitionApplicant Then

          'Run Asynchronously, pulling back the record and setting the Parent lookup object
          Dim UIContext = System.Threading.SynchronizationContext.Current
          Task.Run(Async Function()
                     'Take a copy of the current ParentID to catch if it changes during the thread operation
                     Dim TmpTuitionApplicant = Me.TuitionApplicant

                     'Retrieve the LK value
                     Dim Reply = Await New TuitionApplicantProxy().TuitionApplicantLookupItemAsync(TmpTuitionApplicant, False)
                     Dim LK As LKTuitionApplicantViewModel = If(Reply.Success, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Reply.Model}, Nothing)

                     'Then check if the ID has changed while this Async call has been processing (only set the result if it hasn't changed)
                     Dim ApplyLK As Action = Sub()
                                               If TmpTuitionApplicant = Me.TuitionApplicant Then Me.TuitionApplicant_TuitionApplicantLK = LK
                                               ' The TuitionApplicant_ fields in every piece of this class read through the record, so an
                                               ' empty name refreshes all of them. A failed fetch raises nothing, as before, so the
                                               ' bindings do not re-read and queue the fetch again at once.
                                               If LK IsNot Nothing AndAlso TmpTuitionApplicant = Me.TuitionApplicant Then RaisePropertyChanged("")
                                             End Sub
                     If UIContext Is Nothing Then
                       ApplyLK()
                     Else
                       UIContext.Post(Sub(state) ApplyLK(), Nothing)
                     End If
                   End Function)

        End If
      End If

      ' This returns at once, before any fetch queued above has finished. The first reads after
      ' TuitionApplicant changes return Nothing or the previous applicant's record, and the
      ' fetched record appears once its arrival raises change notifications for the bindings.
      Return Me.m_TuitionApplicant_TuitionApplicantLK
    End Get
    Set(ByVal value As LKTuitionApplicantViewModel)
      ' The field is set before the ID check. Assigning Nothing clears the cache but leaves
      ' TuitionApplicant as it was, so the next read fetches that applicant again.
      Me.m_TuitionApplicant_TuitionApplicantLK = value

      'If there are changes, change the actual value
      If Me.m_TuitionApplicant_TuitionApplicantLK IsNot Nothing AndAlso Me.TuitionApplicant <> Me.m_TuitionApplicant_TuitionApplicantLK.ID Then
        Me.TuitionApplicant = Me.m_TuitionApplicant_TuitionApplicantLK.ID
        ' Only an assignment that changes TuitionApplicant flags anything here. An attached row
        ' flags just its collection and a detached row flags itself, whereas the VATValue and
        ' Package setters always flag the row and also flag the collection when attached.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If

    End Set
  End Property

#Region "LK Ref Properties"


  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_DisplayName() As String
    Get

      'Design Mode Strings
      If Bootstrapper.isDesignMode Then Return CStr("(DisplayName)")

      ' Every applicant-derived property below reads through
      ' TuitionApplicant_TuitionApplicantLK. Binding any of them can start the background fetch,
      ' and each returns its empty value until the record arrives.
      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        Return Nothing
      Else
        Return LK.DisplayName
      End If

    End Get
  End Property


  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "PupilID")>
  Public ReadOnly Property TuitionApplicant_PupilID() As Guid
    Get
      'Default values for Lookups in Design Mode
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        ' Nothing converts to Guid.Empty for this non-nullable Guid, so an applicant not yet
        ' loaded and design mode both give Guid.Empty.
        Return Nothing
      Else
        Return LK.PupilID
      End If

    End Get
  End Property

  ''' <summary>Label property for the linked LK table's PupilID value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_PupilID_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_PupilID", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visible property linked to the TuitionApplicant_PupilID_Visibility property of the LKViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_PupilID_Visible() As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("TuitionApplicant_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Both branches return True, so PupilID shows in every mode, even as Guid.Empty
            ' before the applicant loads.
            Return True
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get

  End Property

  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "Booker")>
  Public ReadOnly Property TuitionApplicant_Booker() As System.Nullable(Of Guid)
    Get
      'Default values for Lookups in Design Mode
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        Return Nothing
      Else
        Return LK.Booker
      End If

    End Get
  End Property

  ''' <summary>Label property for the linked LK table's Booker value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_Booker_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_Booker", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("Booker", "Booker")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visible property linked to the TuitionApplicant_Booker_Visibility property of the LKViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_Booker_Visible() As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("TuitionApplicant_Booker")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            'If no Booker assignedd then invisible (nullable ID value)
            If Not Me.TuitionApplicant_Booker.HasValue Then
              ' An applicant not yet loaded gives Nothing here, so Booker stays hidden in
              ' display mode until the fetch completes. In design mode Guid.Empty has a value
              ' and is shown.
              Return False
            Else
              Return True
            End If
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get

  End Property

  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "ServiceType")>
  Public ReadOnly Property TuitionApplicant_ServiceType() As Guid
    Get
      'Default values for Lookups in Design Mode
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        Return Nothing
      Else
        Return LK.ServiceType
      End If

    End Get
  End Property

  ''' <summary>Label property for the linked LK table's ServiceType value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_ServiceType_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_ServiceType", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visible property linked to the TuitionApplicant_ServiceType_Visibility property of the LKViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_ServiceType_Visible() As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Both branches return True, so ServiceType shows in every mode, including as
            ' Guid.Empty before the applicant loads.
            Return True
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get

  End Property

  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "VenueContactID")>
  Public ReadOnly Property TuitionApplicant_VenueContactID() As Guid
    Get
      'Default values for Lookups in Design Mode
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        Return Nothing
      Else
        Return LK.VenueContactID
      End If

    End Get
  End Property

  ''' <summary>Label property for the linked LK table's VenueContactID value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_VenueContactID_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_VenueContactID", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("VenueContactID", "Venue Contact ID")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visible property linked to the TuitionApplicant_VenueContactID_Visibility property of the LKViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_VenueContactID_Visible() As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Both branches return True, so VenueContactID shows in every mode, including as
            ' Guid.Empty before the applicant loads.
            Return True
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get

  End Property

  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
  Public ReadOnly Property TuitionApplicant_ApplicationDateTime() As Date
    Get

      'Design Mode Strings
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        ' Nothing converts to Date.MinValue for this non-nullable Date, which is what the
        ' visibility check treats as unset.
        Return Nothing
      Else
        Return LK.ApplicationDateTime
      End If

    End Get
  End Property

  ''' <summary>ApplicationDateTime</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Formatted() As String
    Get
      ' Without an override the date is formatted with the current UI culture as dd-MMM-yy. An
      ' applicant not yet loaded gives Date.MinValue, which formats as 01-Jan-01.
      Dim result As String = ""

      'Check for an override
      If Not UserGetFormattedValue("TuitionApplicant_ApplicationDateTime", result) Then
        'If no overriden function, return the default Formatted value
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_ApplicationDateTime)
      End If

      Return result
    End Get
  End Property

  ''' <summary>Label property for the linked LK table's ApplicationDateTime value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_ApplicationDateTime", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visible property linked to the TuitionApplicant_ApplicationDateTime_Visibility property of the LKViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Visible() As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            'Check if the value is set (it's not nullable so check value is not = min value)
            If Me.TuitionApplicant_ApplicationDateTime = Nothing Then
              ' Date.MinValue counts as not set, so the date is hidden in display mode even
              ' though the _Formatted text would read 01-Jan-01.
              Return False
            Else
              Return True
            End If
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get


  End Property

  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
  Public ReadOnly Property TuitionApplicant_ApplicationRef() As String
    Get

      'Design Mode Strings
      If Bootstrapper.isDesignMode Then Return CStr("(ApplicationRef Value)")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        ' This returns Nothing, not "", before the applicant loads, so callers doing string work
        ' must allow Nothing.
        Return Nothing
      Else
        Return LK.ApplicationRef
      End If

    End Get
  End Property

  ''' <summary>Label property for the linked LK table's ApplicationRef value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_ApplicationRef_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_ApplicationRef", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visible property linked to the TuitionApplicant_ApplicationRef_Visibility property of the LKViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_ApplicationRef_Visible() As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            'Check if the value is set (not nullable so not null check)
            If Me.TuitionApplicant_ApplicationRef = "" Then
              ' In VB a Nothing string compares equal to "", so an applicant not yet loaded also
              ' hides the reference in display mode.
              Return False
            Else
              Return True
            End If
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get


  End Property

  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
  Public ReadOnly Property TuitionApplicant_Status() As String
    Get

      'Design Mode Strings
      If Bootstrapper.isDesignMode Then Return CStr("(Status Value)")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        Return Nothing
      Else
        Return LK.Status
      End If

    End Get
  End Property

  ''' <summary>Label property for the linked LK table's Status value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_Status_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_Status", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("Status", "Status")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visible property linked to the TuitionApplicant_Status_Visibility property of the LKViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_Status_Visible() As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("TuitionApplicant_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            'Check if the value is set (not nullable so not null check)
            If Me.TuitionApplicant_Status = "" Then
              ' As for ApplicationRef, Nothing compares equal to "", so the status stays hidden
              ' in display mode until the applicant loads.
              Return False
            Else
              Return True
            End If
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get


  End Property

  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "InterestSource")>
  Public ReadOnly Property TuitionApplicant_InterestSource() As System.Nullable(Of Guid)
    Get
      'Default values for Lookups in Design Mode
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        Return Nothing
      Else
        Return LK.InterestSource
      End If

    End Get
  End Property

  ''' <summary>Label property for the linked LK table's InterestSource value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_InterestSource_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_InterestSource", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("InterestSource", "Interest Source")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visible property linked to the TuitionApplicant_InterestSource_Visibility property of the LKViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_InterestSource_Visible() As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("TuitionApplicant_InterestSource")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            'If no value has been assign then invisible (nullable ID value)
            If Not Me.TuitionApplicant_InterestSource.HasValue Then
              ' Nothing from an applicant not yet loaded has no value, so the field stays hidden
              ' in display mode until the fetch completes.
              Return False
            Else
              Return True
            End If
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get

  End Property

  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "ProspectusItem")>
  Public ReadOnly Property TuitionApplicant_ProspectusItem() As System.Nullable(Of Guid)
    Get
      'Default values for Lookups in Design Mode
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        Return Nothing
      Else
        Return LK.ProspectusItem
      End If

    End Get
  End Property

  ''' <summary>Label property for the linked LK table's ProspectusItem value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_ProspectusItem_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_ProspectusItem", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("ProspectusItem", "Prospectus Item")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visible property linked to the TuitionApplicant_ProspectusItem_Visibility property of the LKViewModel
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_ProspectusItem_Visible() As Boolean
    Get
      'First check if the _Visibility function has been overriden
      Select Case UserCodeCheckVisibility("TuitionApplicant_ProspectusItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOverride
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          'No Override Function so perform the default functionality

          'Check if displaying data
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            'If no value has been assign then invisible (nullable ID value)
            If Not Me.TuitionApplicant_ProspectusItem.HasValue Then
              ' Nothing from an applicant not yet loaded has no value, so the field stays hidden
              ' in display mode until the fetch completes.
              Return False
            Else
              Return True
            End If
          Else
            'Always show if data entry or analysing
            Return True
          End If

      End Select

      Return False
    End Get

  End Property

  ''' <summary>
  ''' Return LKValue on the linked Join property
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <VSEditor("tblTuitionApplicant", "Title", MaxLength:=100)>
  Public ReadOnly Property TuitionApplicant_Title() As String
    Get

      'Design Mode Strings
      If Bootstrapper.isDesignMode Then Return CStr("(Title Value)")

      Dim LK = Me.TuitionApplicant_TuitionApplicantLK
      If LK Is Nothing Then
        Return Nothing
      Else
        Return LK.Title
      End If

    End Get
  End Property

  ''' <summary>Label property for the linked LK table's Title value</summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property TuitionApplicant_Title_Label() As String
    Get
      Dim result As String = ""

      'Call the Override function first
      If Not UserGetLabelDsc("TuitionApplicant_Title", result) Then
        'If still available return the default value from Resources
        result = EnsembleViewModel.GetTextString("Title", "Title")
      End If

      Return result
    End Get
  End Property
#End Region 'LK Ref Properties

End Class
