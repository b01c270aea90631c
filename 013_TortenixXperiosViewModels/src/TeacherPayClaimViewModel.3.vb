' Exposes one teacher pay claim record to a bound user interface. Each field has a value property
' plus label, tooltip, visibility and sometimes formatted-text properties. Values come from the
' loaded item model first and fall back to the lookup view model when no model is loaded. Writes
' go only to the item model, after which the item, its parent collection (when attached) and this
' view model are flagged modified and the change is reported through PropertyModified. Lookup
' lists come from the parent collection when there is one, so items in a collection share them.
' Read-only ActivityPlanYear_ properties pull their values from the selected activity plan year
' lookup entry.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientManager
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.Infrastructure
Imports Tortenix.Xperios.Common


Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Private Property Store"

#End Region

#Region "TeacherPayClaimProperties"


    ' ************************* START OF TeacherPayClaim *************************

    ''' <summary>
    ''' Contract associated with teacher when this claim was created
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblTeacherPayClaim", "TeacherContract")>
    Public Property TeacherContract() As Guid?
        Get
            ' In design mode the getter returns a constant, so a designer can render the field
            ' without a model or lookup being loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The getter tries three sources in order: the loaded item model, then the lookup
                ' view model's "TeacherContract" column, then Nothing. Only the item model path
                ' can be written back through the setter.
                If ItemModel Is Nothing = False Then
                    If ItemModel.TeacherContract.HasValue = True Then
                        Return ItemModel.TeacherContract
                    Else
                        Return Nothing
                    End If
                Else
                    ' Without an item model this row is shown from lookup data only, so the value
                    ' is read by column name through LKTeacherPayClaimViewModel.GetValue.
                    If Me.LKTeacherPayClaimViewModel Is Nothing = False Then
                        Return Me.LKTeacherPayClaimViewModel.GetValue(Of Guid?)("TeacherContract")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set
            ' An assignment is dropped silently when no item model is loaded, as for a lookup-only
            ' row. The getter then keeps returning the lookup value.
            If ItemModel Is Nothing = False Then
                ' The previous value is captured before ChangePropertyValue runs, so
                ' PropertyModified can report the old value alongside the change.
                Dim OldValue = ItemModel.TeacherContract
                ' The dependent notifications (visibility and the lookup selection) are raised
                ' only when ChangePropertyValue reports a change.
                If ChangePropertyValue(Of Guid?)(ItemModel.TeacherContract, Value, "TeacherContract") = True Then
                    RaisePropertyChanged("TeacherContract")
                    ' TeacherContract_Visible depends on HasValue in data entry mode, so it has to
                    ' be re-evaluated whenever the contract changes.
                    RaisePropertyChanged("TeacherContract_Visible")
                    RaisePropertyChanged("TeacherContract_TeacherContractLK")
                End If
                ' The modified flags below are set whether or not the value actually changed.
                ' Assigning the same value therefore still marks the item, and when attached its
                ' collection, as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item sits in ParentCollection's list, so only an attached item
                ' passes the modified flag up to its collection.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("TeacherContract", OldValue, True)
            End If
        End Set
    End Property


    ' Method to return label description for property TeacherContract
    Public ReadOnly Property TeacherContract_Label As String
        Get

            ' UserGetLabelDsc fills labelText by reference and returns True when an override
            ' exists. Otherwise the language string keyed "TeacherContract" is used, with "Teacher
            ' Contract" as its default text.
            Dim labelText As String = ""
            If Me.UserGetLabelDsc("TeacherContract", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' This property is used by UI (generally) to determine whether teacher contract option has been selected
    ''' </summary>
    ''' <returns></returns>
    Public Property TeacherContract_IsChecked As Boolean
        Get
            ' The checked state is derived rather than stored: it is True exactly when a contract
            ' is set, so it follows any direct change to TeacherContract.
            Return Me.TeacherContract.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = Me.TeacherContract.HasValue
            ' Unchecking clears the contract. In data entry mode this in turn hides the field
            ' through TeacherContract_Visible.
            If value = False Then
                Me.TeacherContract = Nothing
            Else
                ' Checking needs at least one available contract. With none, a message is shown
                ' and nothing is assigned, so the getter still returns False and the notifications
                ' below make a bound checkbox re-read False.
                If Me.AvailableTeacherContractLK Is Nothing OrElse Me.AvailableTeacherContractLK.Count = 0 Then
                    DisplayMessage("Select " & Me.TeacherContract_Label, "No 'Teacher Contracts' found. Please close this form and define at least one 'Teacher Contract' in order to select this option")
                Else
                    ' The first available contract becomes the default selection. For example,
                    ' with contracts [A, B] available, A is selected, TeacherContract gets a value
                    ' and IsChecked reads True.
                    Me.TeacherContract_TeacherContractLK = Me.AvailableTeacherContractLK(0)
                    RaisePropertyChanged("TeacherContract_TeacherContractLK")
                End If
            End If
            ' These notifications are raised on every set, including the rejected case, so the UI
            ' always re-reads the derived value.
            RaisePropertyChanged("TeacherContract_IsChecked")
            RaisePropertyChanged("TeacherContract_Visible")
            ' Only the previous checked state is passed here. The new state is not given to
            ' PropertyModified.
            Me.PropertyModified(Of Boolean)("TeacherContract_IsChecked", OldValue, True)
        End Set
    End Property

    ' The column has been determined to find the method to configure the visibility of the input component for property TeacherContract
    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets an override force Hide or Show. Only Notspecified falls
            ' through to the default rule, and any other result hides the field.
            Select Case Me.UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 is data entry, where the contract field appears only once a
                    ' contract is set: Nothing gives False. Any other ViewMode always shows it.
                    If Me.ViewMode = 0 Then
                        'When DATA entry, only the non-required database fields should be exposed
                        If Me.TeacherContract.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Manage
                        'When manange, everything should be exposed for managment
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherContract_ToolTip As String
        Get
            ' Get user defined tool tip if one has been set
            Dim toolTip As String = Me.UserDefinedToolTip("TeacherContract")
            ' An empty string from UserDefinedToolTip means no override exists, so the localized
            ' "TeacherContract_ToolTip" text is used, with "Enter Teacher Contract" as its
            ' default.
            If toolTip = "" Then
                ' No user defined tool tip, get the generic field tooltip
                toolTip = XperiosLanguage.GetLanguageString("TeacherContract_ToolTip", "Enter Teacher Contract")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Link to Teacher on Xperios database
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblTeacherPayClaim", "TeacherID")>
    Public Property TeacherID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' TeacherID is not nullable, so the model value is returned as is. With neither a
                ' model nor a lookup, Nothing converts to the default Guid.
                If ItemModel Is Nothing = False Then
                    Return ItemModel.TeacherID
                Else
                    If Me.LKTeacherPayClaimViewModel Is Nothing = False Then
                        ' Here the lookup column name matches the property. TeacherPayClaim
                        ' differs: it reads the "ID" column.
                        Return Me.LKTeacherPayClaimViewModel.GetValue(Of Guid)("TeacherID")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set
            If ItemModel Is Nothing = False Then
                Dim OldValue = ItemModel.TeacherID
                ' Only the TeacherID lookup selection depends on this value. No visibility
                ' notification is raised because TeacherID_Visible does not read the value.
                If ChangePropertyValue(Of Guid)(ItemModel.TeacherID, Value, "TeacherID") = True Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_TeacherIDLK")
                End If
                ' As with TeacherContract, the modified flags are set even when the value was
                ' unchanged.
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid)("TeacherID", OldValue, True)
            End If
        End Set
    End Property


    ' Method to return label description for property TeacherID
    Public ReadOnly Property TeacherID_Label As String
        Get

            Dim labelText As String = ""
            If Me.UserGetLabelDsc("TeacherID", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return labelText
        End Get
    End Property

    ' The column has been determined to find the method to configure the visibility of the input component for property TeacherID
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' Both ViewMode branches return True, so under Notspecified TeacherID is always shown.
            ' Only Hide or an unrecognised result hides it.
            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        'When DATA entry, only the non-required database fields should be exposed

                        Return True
                    Else 'Manage
                        'When manange, everything should be exposed for managment
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            ' Get user defined tool tip if one has been set
            Dim toolTip As String = Me.UserDefinedToolTip("TeacherID")
            ' The same tooltip rule applies: an empty user tooltip falls back to the localized
            ' "TeacherID_ToolTip" string.
            If toolTip = "" Then
                ' No user defined tool tip, get the generic field tooltip
                toolTip = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Teacher Pay claim ID
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblTeacherPayClaim", "TeacherPayClaim")>
    Public Property TeacherPayClaim() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing = False Then
                    Return ItemModel.TeacherPayClaim
                Else
                    If Me.LKTeacherPayClaimViewModel Is Nothing = False Then
                        ' In lookup-only mode the claim key comes from the lookup's "ID" column
                        ' rather than from a column named after the property.
                        Return Me.LKTeacherPayClaimViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set
            If ItemModel Is Nothing = False Then
                Dim OldValue = ItemModel.TeacherPayClaim
                ' No companion property depends on the claim key, so only its own change
                ' notification is raised.
                If ChangePropertyValue(Of Guid)(ItemModel.TeacherPayClaim, Value, "TeacherPayClaim") = True Then
                    RaisePropertyChanged("TeacherPayClaim")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid)("TeacherPayClaim", OldValue, True)
            End If
        End Set
    End Property


    ' Method to return label description for property TeacherPayClaim
    Public ReadOnly Property TeacherPayClaim_Label As String
        Get

            Dim labelText As String = ""
            If Me.UserGetLabelDsc("TeacherPayClaim", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("TeacherPayClaim", "Teacher Pay Claim")
            End If
            Return labelText
        End Get
    End Property

    ' The column has been determined to find the method to configure the visibility of the input component for property TeacherPayClaim
    Public ReadOnly Property TeacherPayClaim_Visible As Boolean
        Get
            ' Like TeacherID, the claim key is shown under Notspecified in every view mode.
            Select Case Me.UserCodeCheckVisibility("TeacherPayClaim")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        'When DATA entry, only the non-required database fields should be exposed

                        Return True
                    Else 'Manage
                        'When manange, everything should be exposed for managment
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherPayClaim_ToolTip As String
        Get
            ' Get user defined tool tip if one has been set
            Dim toolTip As String = Me.UserDefinedToolTip("TeacherPayClaim")
            If toolTip = "" Then
                ' No user defined tool tip, get the generic field tooltip
                toolTip = XperiosLanguage.GetLanguageString("TeacherPayClaim_ToolTip", "Enter Teacher Pay Claim")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Amount transport for teacher driven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TravelAmount_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A user formatter takes precedence. Otherwise "{0:c}" applies the current culture's
            ' currency pattern; for example, 12.5 becomes "$12.50" under en-US.
            If Me.UserGetFormattedValue("TravelAmount", FormattedValue) = False Then
                Return String.Format("{0:c}", Me.TravelAmount)
            Else
                Return FormattedValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Amount transport for teacher driven
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblTeacherPayClaim", "TravelAmount")>
    Public Property TravelAmount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 so that a sample amount renders.
                Return 1
            Else
                If ItemModel Is Nothing = False Then
                    Return ItemModel.TravelAmount
                Else
                    If Me.LKTeacherPayClaimViewModel Is Nothing = False Then
                        Return Me.LKTeacherPayClaimViewModel.GetValue(Of Decimal)("TravelAmount")
                    Else
                        ' For Decimal, Nothing converts to 0. With no model and no lookup the
                        ' amount therefore reads 0, which also hides it in data entry mode.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set
            If ItemModel Is Nothing = False Then
                Dim OldValue = ItemModel.TravelAmount
                If ChangePropertyValue(Of Decimal)(ItemModel.TravelAmount, Value, "TravelAmount") = True Then
                    RaisePropertyChanged("TravelAmount")
                    ' The formatted text is computed from TravelAmount, so its notification is
                    ' raised together with the amount's.
                    RaisePropertyChanged("TravelAmount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Decimal)("TravelAmount", OldValue, True)
            End If
        End Set
    End Property


    ' Method to return label description for property TravelAmount
    Public ReadOnly Property TravelAmount_Label As String
        Get

            Dim labelText As String = ""
            If Me.UserGetLabelDsc("TravelAmount", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("TravelAmount", "Travel Amount")
            End If
            Return labelText
        End Get
    End Property

    ' The column has been determined to find the method to configure the visibility of the input component for property TravelAmount
    Public ReadOnly Property TravelAmount_Visible As Boolean
        Get
            ' Override rules match the other fields: Hide and Show win, and unrecognised results
            ' hide the field.
            Select Case Me.UserCodeCheckVisibility("TravelAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In data entry mode a zero amount counts as empty and is hidden. For example,
                    ' 0 gives False and 15.75 gives True; in manage mode both are shown.
                    If Me.ViewMode = 0 Then
                        'When DATA entry, only the non-required database fields should be exposed
                        If Me.TravelAmount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Manage
                        'When manange, everything should be exposed for managment
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TravelAmount_ToolTip As String
        Get
            ' Get user defined tool tip if one has been set
            Dim toolTip As String = Me.UserDefinedToolTip("TravelAmount")
            ' An empty user tooltip falls back to the localized "TravelAmount_ToolTip" text.
            If toolTip = "" Then
                ' No user defined tool tip, get the generic field tooltip
                toolTip = XperiosLanguage.GetLanguageString("TravelAmount_ToolTip", "Enter Travel Amount")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Distance in KM travelled for this claim
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TravelDistance_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A user formatter takes precedence. Otherwise no unit or rounding is added: "{0}"
            ' uses the Single's default string, so 12.5 becomes "12.5" where the culture uses a
            ' dot separator.
            If Me.UserGetFormattedValue("TravelDistance", FormattedValue) = False Then
                Return String.Format("{0}", Me.TravelDistance)
            Else
                Return FormattedValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Distance in KM travelled for this claim
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblTeacherPayClaim", "TravelDistance")>
    Public Property TravelDistance() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel Is Nothing = False Then
                    Return ItemModel.TravelDistance
                Else
                    If Me.LKTeacherPayClaimViewModel Is Nothing = False Then
                        Return Me.LKTeacherPayClaimViewModel.GetValue(Of Single)("TravelDistance")
                    Else
                        ' For Single, Nothing converts to 0, so a row with no model or lookup
                        ' reads a distance of 0.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set
            If ItemModel Is Nothing = False Then
                Dim OldValue = ItemModel.TravelDistance
                If ChangePropertyValue(Of Single)(ItemModel.TravelDistance, Value, "TravelDistance") = True Then
                    RaisePropertyChanged("TravelDistance")
                    ' The formatted distance is computed from TravelDistance, so it is re-raised
                    ' whenever the distance changes.
                    RaisePropertyChanged("TravelDistance_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Single)("TravelDistance", OldValue, True)
            End If
        End Set
    End Property


    ' Method to return label description for property TravelDistance
    Public ReadOnly Property TravelDistance_Label As String
        Get

            Dim labelText As String = ""
            If Me.UserGetLabelDsc("TravelDistance", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return labelText
        End Get
    End Property

    ' The column has been determined to find the method to configure the visibility of the input component for property TravelDistance
    Public ReadOnly Property TravelDistance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the amount, a zero distance is hidden in data entry mode and shown
                    ' in manage mode.
                    If Me.ViewMode = 0 Then
                        'When DATA entry, only the non-required database fields should be exposed
                        If Me.TravelDistance = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Manage
                        'When manange, everything should be exposed for managment
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TravelDistance_ToolTip As String
        Get
            ' Get user defined tool tip if one has been set
            Dim toolTip As String = Me.UserDefinedToolTip("TravelDistance")
            If toolTip = "" Then
                ' No user defined tool tip, get the generic field tooltip
                toolTip = XperiosLanguage.GetLanguageString("TravelDistance_ToolTip", "Enter Travel Distance")
            End If
            Return toolTip
        End Get
    End Property

    ' ************************** END OF TeacherPayClaim ***************************

#End Region

#Region "ClientLKViewModelProperty"

    ''' <summary>
    ''' DirectCast needs LKViewModel to be an LKTeacherPayClaimViewModel or Nothing. Any other type
    ''' throws InvalidCastException rather than yielding Nothing, and every lookup-fallback getter
    ''' above goes through this cast.
    ''' </summary>
    Public ReadOnly Property LKTeacherPayClaimViewModel() As LKTeacherPayClaimViewModel
        Get
            Return DirectCast(LKViewModel, LKTeacherPayClaimViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A standalone item has no root. An item in a collection reports the collection's
            ' RootViewModel, so all items of one collection share the same root.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

#End Region

#Region "New"
    Public Sub New(ParentCollection As TeacherPayClaimViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The null-conditional operator leaves ParentViewModel as Nothing when no collection is
        ' passed, so a standalone item can still be constructed.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel

        ' Attached decides whether the setters propagate Modified to ParentCollection.
        Me.Attached = Attach

        Me.ComplexViewModel = ComplexViewModel

        ' When Attach is True the item adds itself to the collection's VmList, which needs a
        ' collection to be present. When it is False the item stays outside the list.
        If Attach = True Then Me.ParentCollection.VmList.Add(Me)

        ItemTypeDsc = "TeacherPayClaims"
        ' The parent, item model, lookup and flags are all assigned before InitialiseViewModel
        ' runs, so initialisation sees their final values.
        InitialiseViewModel()

    End Sub


    Protected Overrides Sub InitLookupViewModel()
        ' This replaces LKViewModel with a new lookup view model holding a new
        ' LKTeacherPayClaimModel. As a result, the cast in LKTeacherPayClaimViewModel succeeds
        ' afterwards.
        Dim NewLookupViewModel As New LKTeacherPayClaimViewModel
        NewLookupViewModel.LKTeacherPayClaimModel = New LKTeacherPayClaimModel
        LKViewModel = NewLookupViewModel
    End Sub

#End Region

#Region "LookupLists"

    Public Property PayScaleLK As List(Of LKPayScaleViewModel)
        Get
            ' An item inside a collection reads the collection's shared list. Only a standalone
            ' item uses its own m_PayScaleLK.
            If ParentCollection Is Nothing Then
                Return m_PayScaleLK
            Else
                Return ParentCollection.PayScaleLK
            End If

        End Get
        Set(value As List(Of LKPayScaleViewModel))
            ' The setter writes only the local field, and the getter reads that field only when
            ' there is no parent collection. The notification is named "PayScale", not
            ' "PayScaleLK".
            If ChangePropertyValue(m_PayScaleLK, value) = True Then
                RaisePropertyChanged("PayScale")
            End If
        End Set
    End Property

    ReadOnly Property AvailablePayScaleLK As List(Of LKPayScaleViewModel)
        Get
            ' GetAvailableLK takes priority. When it returns any sequence, even an empty one, that
            ' sequence is copied to a list and the full PayScaleLK is not consulted.
            Dim LKList As IEnumerable(Of LKPayScaleViewModel) = GetAvailableLK(Of LKPayScaleViewModel)()
            If LKList Is Nothing = False Then
                Return LKList.ToList
            End If
            If PayScaleLK Is Nothing = False Then
                ' Otherwise the full list is narrowed by FilterLookup under the "PayScale" key.
                ' With no list at all the result is Nothing, so callers must check for Nothing
                ' before reading Count.
                Return FilterLookup(Of LKPayScaleViewModel)("PayScale", PayScaleLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property TaskResultLK As List(Of LKTaskResultViewModel)
        Get
            ' Task result lookups follow the same rule: a shared collection list, or the local
            ' field for a standalone item.
            If ParentCollection Is Nothing Then
                Return m_TaskResultLK
            Else
                Return ParentCollection.TaskResultLK
            End If

        End Get
        Set(value As List(Of LKTaskResultViewModel))
            ' The notification raised on change is "TaskResult".
            If ChangePropertyValue(m_TaskResultLK, value) = True Then
                RaisePropertyChanged("TaskResult")
            End If
        End Set
    End Property

    ReadOnly Property AvailableTaskResultLK As List(Of LKTaskResultViewModel)
        Get
            ' A non-Nothing result from GetAvailableLK wins; otherwise the list is filtered under
            ' "TaskResult" or Nothing is returned.
            Dim LKList As IEnumerable(Of LKTaskResultViewModel) = GetAvailableLK(Of LKTaskResultViewModel)()
            If LKList Is Nothing = False Then
                Return LKList.ToList
            End If
            If TaskResultLK Is Nothing = False Then
                Return FilterLookup(Of LKTaskResultViewModel)("TaskResult", TaskResultLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            ' Teacher lookups come from the collection when present, otherwise from m_TeacherLK.
            If ParentCollection Is Nothing Then
                Return m_TeacherLK
            Else
                Return ParentCollection.TeacherLK
            End If

        End Get
        Set(value As List(Of LKTeacherViewModel))
            ' The notification raised on change is "Teacher".
            If ChangePropertyValue(m_TeacherLK, value) = True Then
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property

    ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            ' The same priority applies: GetAvailableLK first, then FilterLookup under the
            ' "Teacher" key.
            Dim LKList As IEnumerable(Of LKTeacherViewModel) = GetAvailableLK(Of LKTeacherViewModel)()
            If LKList Is Nothing = False Then
                Return LKList.ToList
            End If
            If TeacherLK Is Nothing = False Then
                Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Property TeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            ' Contract lookups come from the collection when present, otherwise from
            ' m_TeacherContractLK.
            If ParentCollection Is Nothing Then
                Return m_TeacherContractLK
            Else
                Return ParentCollection.TeacherContractLK
            End If

        End Get
        Set(value As List(Of LKTeacherContractViewModel))
            ' Changing the contract list raises "TeacherContract", so bindings on the contract
            ' value re-read it.
            If ChangePropertyValue(m_TeacherContractLK, value) = True Then
                RaisePropertyChanged("TeacherContract")
            End If
        End Set
    End Property

    ReadOnly Property AvailableTeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            ' TeacherContract_IsChecked picks its default contract from this list, so whatever
            ' GetAvailableLK returns decides which contract is selected first.
            Dim LKList As IEnumerable(Of LKTeacherContractViewModel) = GetAvailableLK(Of LKTeacherContractViewModel)()
            If LKList Is Nothing = False Then
                Return LKList.ToList
            End If
            If TeacherContractLK Is Nothing = False Then
                Return FilterLookup(Of LKTeacherContractViewModel)("TeacherContract", TeacherContractLK)
            Else
                ' This is Nothing when neither source has data, so TeacherContract_IsChecked
                ' checks for Nothing before reading Count.
                Return Nothing
            End If
        End Get
    End Property


#End Region

#Region "LK Properties"

    ' ************************* START OF ActivityPlanYear_ActivityPlan *************************

    <VSEditor("tblActivityPlanYear", "ActivityPlan")>
    Public ReadOnly Property ActivityPlanYear_ActivityPlan() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Each ActivityPlanYear_ property reads from the currently selected
                ' ActivityPlanYear_ActivityPlanYearLK entry. With no selection, Nothing yields the
                ' type's default value.
                Dim LKModel As LKActivityPlanYearViewModel
                LKModel = Me.ActivityPlanYear_ActivityPlanYearLK
                If LKModel Is Nothing = True Then Return Nothing
                Return LKModel.ActivityPlan
            End If
        End Get
    End Property
    ' Method to return label description for the property ActivityPlanYear_ActivityPlan
    Public ReadOnly Property ActivityPlanYear_ActivityPlan_Label As String
        Get

            Dim labelText As String = ""
            ' The override key carries the ActivityPlanYear_ prefix, while the language key is the
            ' bare column name "ActivityPlan".
            If Me.UserGetLabelDsc("ActivityPlanYear_ActivityPlan", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return labelText
        End Get
    End Property


    ' The column has been determined to find the method to configure the visibility of the input component for property ActivityPlanYear_ActivityPlan
    Public ReadOnly Property ActivityPlanYear_ActivityPlan_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified the activity plan is shown
                    ' in every view mode.
                    If Me.ViewMode = 0 Then
                        'When DATA entry, only the non-required database fields should be exposed

                        Return True
                    Else 'Manage
                        'When manange, everything should be exposed for managment
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ************************** END OF ActivityPlanYear_ActivityPlan ***************************

    ' ************************* START OF ActivityPlanYear_AcademicYear *************************

    <VSEditor("tblActivityPlanYear", "AcademicYear")>
    Public ReadOnly Property ActivityPlanYear_AcademicYear() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKModel As LKActivityPlanYearViewModel
                LKModel = Me.ActivityPlanYear_ActivityPlanYearLK
                ' With no selected plan year, the default Guid is returned.
                If LKModel Is Nothing = True Then Return Nothing
                Return LKModel.AcademicYear
            End If
        End Get
    End Property
    ' Method to return label description for the property ActivityPlanYear_AcademicYear
    Public ReadOnly Property ActivityPlanYear_AcademicYear_Label As String
        Get

            Dim labelText As String = ""
            ' As before, the override key is prefixed while the language key is just
            ' "AcademicYear".
            If Me.UserGetLabelDsc("ActivityPlanYear_AcademicYear", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return labelText
        End Get
    End Property


    ' The column has been determined to find the method to configure the visibility of the input component for property ActivityPlanYear_AcademicYear
    Public ReadOnly Property ActivityPlanYear_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The academic year is shown under Notspecified in every view mode.
                    If Me.ViewMode = 0 Then
                        'When DATA entry, only the non-required database fields should be exposed

                        Return True
                    Else 'Manage
                        'When manange, everything should be exposed for managment
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ************************** END OF ActivityPlanYear_AcademicYear ***************************

    ' ************************* START OF ActivityPlanYear_ActivityRate *************************

    <VSEditor("tblActivityPlanYear", "ActivityRate")>
    Public ReadOnly Property ActivityPlanYear_ActivityRate() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKModel As LKActivityPlanYearViewModel
                LKModel = Me.ActivityPlanYear_ActivityPlanYearLK
                ' ActivityRate is nullable, so with no selected plan year the result is a Guid?
                ' without a value rather than a default Guid.
                If LKModel Is Nothing = True Then Return Nothing
                Return LKModel.ActivityRate
            End If
        End Get
    End Property
    ' Method to return label description for the property ActivityPlanYear_ActivityRate
    Public ReadOnly Property ActivityPlanYear_ActivityRate_Label As String
        Get

            Dim labelText As String = ""
            If Me.UserGetLabelDsc("ActivityPlanYear_ActivityRate", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return labelText
        End Get
    End Property


    ' The column has been determined to find the method to configure the visibility of the input component for property ActivityPlanYear_ActivityRate
    Public ReadOnly Property ActivityPlanYear_ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        'When DATA entry, only the non-required database fields should be exposed
                        If Me.ActivityPlanYear_ActivityRate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Manage
                        'When manange, everything should be exposed for managment
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ************************** END OF ActivityPlanYear_ActivityRate ***************************

    ' ************************* START OF ActivityPlanYear_Frequency *************************

    <VSEditor("tblActivityPlanYear", "Frequency", MaxLength:=1)>
    Public ReadOnly Property ActivityPlanYear_Frequency() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns code "B", which the formatted property shows as "BiWeekly".
                Return "B"
            Else
                Dim LKModel As LKActivityPlanYearViewModel
                LKModel = Me.ActivityPlanYear_ActivityPlanYearLK
                ' With no selected plan year the frequency is Nothing, which the formatted and
                ' visibility properties treat as empty.
                If LKModel Is Nothing = True Then Return Nothing
                Return LKModel.Frequency
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Frequency_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("ActivityPlanYear_Frequency", FormattedValue) = False Then

                ' A Nothing code returns "" before reaching Select Case.
                If Me.ActivityPlanYear_Frequency Is Nothing Then
                    Return ""
                Else
                    ' Single-letter codes map to words; for example, "M" gives "Monthly". Any
                    ' unrecognised code gives "", the same as no value, and the attribute's
                    ' MaxLength of 1 matches these single-letter codes.
                    Select Case Me.ActivityPlanYear_Frequency
                        Case "B"
                            Return "BiWeekly"
                        Case "M"
                            Return "Monthly"
                        Case "N"
                            Return "None"
                        Case "W"
                            Return "Weekly"
                        Case Else
                            Return ""
                    End Select
                End If
            Else
                Return FormattedValue
            End If
        End Get
    End Property


    ' Method to return label description for the property ActivityPlanYear_Frequency
    Public ReadOnly Property ActivityPlanYear_Frequency_Label As String
        Get

            Dim labelText As String = ""
            ' The override key is the prefixed property name, while the language key is
            ' "Frequency".
            If Me.UserGetLabelDsc("ActivityPlanYear_Frequency", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return labelText
        End Get
    End Property


    ' The column has been determined to find the method to configure the visibility of the input component for property ActivityPlanYear_Frequency
    Public ReadOnly Property ActivityPlanYear_Frequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear_Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        'When DATA entry, only the non-required database fields should be exposed
                        If Me.ActivityPlanYear_Frequency = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Manage
                        'When manange, everything should be exposed for managment
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Each frequency option has its own override key, here "ActivityPlanYear_Frequency_BiWeekly".
    ''' Under Notspecified the option is shown in every view mode, unlike the parent field.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Frequency_BiWeekly_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear_Frequency_BiWeekly")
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

    ''' <summary>
    ''' The monthly option uses the key "ActivityPlanYear_Frequency_Monthly" and is likewise shown
    ''' unless an override hides it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Frequency_Monthly_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear_Frequency_Monthly")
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

    ''' <summary>
    ''' The "None" option follows the same rule under its own key.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Frequency_None_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear_Frequency_None")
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

    ''' <summary>
    ''' The weekly option follows the same rule under its own key.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Frequency_Weekly_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear_Frequency_Weekly")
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

    ' ************************** END OF ActivityPlanYear_Frequency ***************************

    ' ************************* START OF ActivityPlanYear_Discount *************************

    <VSEditor("tblActivityPlanYear", "Discount")>
    Public ReadOnly Property ActivityPlanYear_Discount() As System.Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim LKModel As LKActivityPlanYearViewModel
                LKModel = Me.ActivityPlanYear_ActivityPlanYearLK
                ' Discount is a Single, so with no selected plan year it reads 0.
                If LKModel Is Nothing = True Then Return Nothing
                Return LKModel.Discount
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Discount_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            ' A user formatter takes precedence. Otherwise plain "{0}" is used, so 0.1 formats as
            ' "0.1" and no percent sign is added.
            If Me.UserGetFormattedValue("ActivityPlanYear_Discount", FormattedValue) = False Then
                Return String.Format("{0}", Me.ActivityPlanYear_Discount)
            Else
                Return FormattedValue
            End If
        End Get
    End Property


    ' ************************** END OF ActivityPlanYear_Discount ***************************

#End Region

End Class
