Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

    Private _ApplicationLineViewModelCollection As ApplicationLineViewModelCollection

    'LOOKUP functionality
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Private m_GenderLK As List(Of LKGenderViewModel)
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)

    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel

    'ParentCollection can aid in converting the [base]ParentListCollection to it's corresponding collection object
    Public Overloads ReadOnly Property ParentCollection As ApplicationViewModelCollection
        Get
            ' This is an untyped base reference returned as ApplicationViewModelCollection, so
            ' it is only meaningful when the parent list really is that collection type.
            Return Me.ParentListCollection
        End Get
    End Property

    'ItemModel provides the strong type reference
    Public Overloads Property ItemModel As ApplicationModel
        Get
            ' The typed model is stored in the base's ItemModelBase, so setting either one
            ' changes the model every property here reads.
            Return Me.ItemModelBase
        End Get
        Set(Value As ApplicationModel)
            Me.ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' Attach adds this item to the parent's VmList, so a parent collection must be supplied
    ''' whenever Attach is True.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ApplicationViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach = True Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "Applications"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' The application's lines, made on first use as a dependant list of this application.
    ''' </summary>
    Public ReadOnly Property ApplicationLineViewModelCollection As ApplicationLineViewModelCollection
        Get
            If _ApplicationLineViewModelCollection Is Nothing Then
                _ApplicationLineViewModelCollection = New ApplicationLineViewModelCollection(Me, Nothing, Me, True)
            End If
            Return _ApplicationLineViewModelCollection
        End Get
    End Property

    'Now for every property in 'Model' create a property in the viewmodel
    '  Primatives/Value/String should be implemented using 'Me.ItemModel'
    '  Child Models should be implemented using a child viewmodel which references the child model
    '  Child Model collections should be implemented using a child viewmodel collection which references the child model collection

    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim strReturn As String = ""
            ' A user-supplied formatted value takes precedence. The built-in format applies
            ' only when UserGetFormattedValue returns False.
            If UserGetFormattedValue("ApplicationDateTime", strReturn) = False Then
                'User has not provided a formatted reply, so use the Formatted labels built in to this ViewModel API.
                strReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ApplicationDateTime)
            End If
            Return strReturn
        End Get
    End Property
    <VSEditor("tblApplication", "ApplicationDateTime")>
    Public Property ApplicationDateTime As Date 'Cannot be null, so value types should be initialialised to defaults
        Get
            ' Design mode returns fixed sample values so the designer can render the field
            ' without a model.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.ApplicationDateTime
            ' With no model, this returns the Date default of 01-Jan-0001. The visibility
            ' check treats that value as empty.
            Return Nothing
        End Get
        Set(value As Date)
            ' Value-type setters have no Nothing guard, since a Date cannot be null; only a
            ' missing model stops the write.
            If ItemModel Is Nothing Then Exit Property
            ' OldValue is read before ChangePropertyValue so that PropertyModified receives
            ' the value as it was before this set, whatever the call writes into the model.
            Dim OldValue As Date = ItemModel.ApplicationDateTime
            If Me.ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                'Notify the UI of the change
                Me.RaisePropertyChanged("ApplicationDateTime")
                'Update calc fields
                Me.RaisePropertyChanged("ApplicationDateTime_Formatted")
            End If
            ' This runs even when ChangePropertyValue reports no change, so assigning the same
            ' date still marks the model, this item and an attached parent collection as
            ' modified and logs a PropertyModified entry.
            ItemModel.MarkAsModified()
            ' The parent collection's flag is only raised while this item is Attached, so a
            ' detached item tracks its change on itself alone.
            If Me.Attached Then Me.ParentCollection.Modified = True 'oh for a many-to-many event !!!
            ' This item's Modified flag is set on every assignment, not only on a real change.
            Me.Modified = True
            ' PropertyModified is always called last, after the model and modified flags are
            ' updated, so anything it triggers sees the new state.
            Me.PropertyModified("ApplicationDateTime", OldValue)
        End Set
    End Property
    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim strReturn As String = ""
            ' A user-provided label wins. Otherwise the language string for the key is used,
            ' with the English text as its fallback.
            If UserGetLabelDsc("ApplicationDateTime", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        '//ViewOnly mode
                        If ApplicationDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Add mode,no work needs to be done
                        Return True
                    End If

                ' A visibility result outside the three known values hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            ' Whatever UserDefinedToolTip returns is passed through unchanged, including an
            ' empty string.
            Dim strReturn As String = MyBase.UserDefinedToolTip("ApplicationDateTime")
            'If user returns blank, then automatically get the Model's tooltip
            If strReturn = "" Then strReturn = ""
            Return strReturn
        End Get
    End Property
    <VSEditor("tblApplication", "ApplicationID")>
    Public Property ApplicationID As System.Guid 'Cannot be null, so value types should be initialialised to defaults
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ApplicationID
            ' With no model, this returns Guid.Empty, the same value design mode shows.
            Return Nothing
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid = ItemModel.ApplicationID
            If Me.ChangePropertyValue(ItemModel.ApplicationID, value, "ApplicationID") Then
                'Notify the UI of the change
                Me.RaisePropertyChanged("ApplicationID")
                'Update calc fields

            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True 'oh for a many-to-many event !!!
            ' Assigning the same Guid still marks the record as modified, because these lines
            ' sit outside the change check.
            Me.Modified = True
            Me.PropertyModified("ApplicationID", OldValue)
        End Set
    End Property
    Public ReadOnly Property ApplicationID_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ApplicationID", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ApplicationID", "Application ID")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ApplicationID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    ' ApplicationID is always visible under MasterSwitch, in both view modes,
                    ' because no Guid value is treated as empty here.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        '//ViewOnly mode
                        Return True
                    Else
                        'Add mode,no work needs to be done
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ApplicationID_ToolTip As String
        Get
            Dim strReturn As String = MyBase.UserDefinedToolTip("ApplicationID")
            'If user returns blank, then automatically get the Model's tooltip
            If strReturn = "" Then strReturn = ""
            Return strReturn
        End Get
    End Property
    <VSEditor("tblApplication", "ApplicationNo")>
    Public Property ApplicationNo As Integer 'Cannot be null, so value types should be initialialised to defaults
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.ApplicationNo
            ' With no model, this returns 0, which ApplicationNo_Visible treats as empty in
            ' ViewOnly mode.
            Return Nothing
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = ItemModel.ApplicationNo
            If Me.ChangePropertyValue(ItemModel.ApplicationNo, value, "ApplicationNo") Then
                'Notify the UI of the change
                Me.RaisePropertyChanged("ApplicationNo")
                'Update calc fields

            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True 'oh for a many-to-many event !!!
            Me.Modified = True
            Me.PropertyModified("ApplicationNo", OldValue)
        End Set
    End Property
    Public ReadOnly Property ApplicationNo_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ApplicationNo", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ApplicationNo", "Application No")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ApplicationNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        '//ViewOnly mode
                        If ApplicationNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Add mode,no work needs to be done
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ApplicationNo_ToolTip As String
        Get
            Dim strReturn As String = MyBase.UserDefinedToolTip("ApplicationNo")
            'If user returns blank, then automatically get the Model's tooltip
            If strReturn = "" Then strReturn = ""
            Return strReturn
        End Get
    End Property
    <VSEditor("tblApplication", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ApplicationRef
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored rather than stored, so a bound control can only clear
            ' the reference by passing "". The 20-character limit is declared only in the
            ' attribute and is not checked here.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.ApplicationRef
            If Me.ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                'Notify the UI of the change
                Me.RaisePropertyChanged("ApplicationRef")
                'Update calc fields

            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True 'oh for a many-to-many event !!!
            Me.Modified = True
            Me.PropertyModified("ApplicationRef", OldValue)
        End Set
    End Property
    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ApplicationRef", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        '//ViewOnly mode
                        If ApplicationRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Add mode,no work needs to be done
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ApplicationRef_ToolTip As String
        Get
            Dim strReturn As String = MyBase.UserDefinedToolTip("ApplicationRef")
            'If user returns blank, then automatically get the Model's tooltip
            If strReturn = "" Then strReturn = ""
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ApplicationStatus_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue("ApplicationStatus", strReturn) = False Then
                'User has not provided a formatted reply, so use the Formatted labels built in to this ViewModel API.
                If ApplicationStatus Is Nothing Then
                    strReturn = ""
                Else
                    ' Only "D" and "P" have display text. Any other code gives an empty
                    ' string, and these two texts bypass XperiosLanguage, unlike the field
                    ' labels.
                    Select Case ApplicationStatus
                        Case "D"
                            strReturn = "Completed"
                        Case "P"
                            strReturn = "Pending"
                        Case Else
                            strReturn = ""
                    End Select
                End If
            End If
            Return strReturn
        End Get
    End Property
    <VSEditor("tblApplication", "ApplicationStatus", MaxLength:=1)>
    Public Property ApplicationStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "D"
            If ItemModel IsNot Nothing Then Return ItemModel.ApplicationStatus
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing status is ignored. The one-character limit from the attribute is not
            ' checked here, so the value is stored as given.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.ApplicationStatus
            If Me.ChangePropertyValue(ItemModel.ApplicationStatus, value, "ApplicationStatus") Then
                'Notify the UI of the change
                Me.RaisePropertyChanged("ApplicationStatus")
                'Update calc fields
                Me.RaisePropertyChanged("ApplicationStatus_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True 'oh for a many-to-many event !!!
            Me.Modified = True
            Me.PropertyModified("ApplicationStatus", OldValue)
        End Set
    End Property
    Public ReadOnly Property ApplicationStatus_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ApplicationStatus", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ApplicationStatus", "Application Status")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ApplicationStatus_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        '//ViewOnly mode
                        If ApplicationStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Add mode,no work needs to be done
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ApplicationStatus_Completed_Visible As Boolean
        Get

            ' The key "ApplicationStatus_Completed" is separate from "ApplicationStatus", so
            ' user code can hide this option while the field itself stays visible.
            Select Case UserCodeCheckVisibility("ApplicationStatus_Completed")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    ' The per-option visibility for "Completed" does not depend on ViewMode;
                    ' only an explicit NotVisible or an unknown result hides it.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ApplicationStatus_Pending_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    ' The per-option visibility for "Pending" does not depend on ViewMode;
                    ' only an explicit NotVisible or an unknown result hides it.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ApplicationStatus_ToolTip As String
        Get
            Dim strReturn As String = MyBase.UserDefinedToolTip("ApplicationStatus")
            'If user returns blank, then automatically get the Model's tooltip
            If strReturn = "" Then strReturn = ""
            Return strReturn
        End Get
    End Property
    <VSEditor("tblApplication", "Booker")>
    Public Property Booker As System.Guid? 'Can be null, so value types become nullable
        Get
            ' Design mode returns Guid.Empty rather than Nothing, so the designer shows Booker
            ' as having a value and keeps it visible.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Booker.HasValue Then
                    Return ItemModel.Booker
                Else
                    ' A model Booker without a value is passed on as a null Guid?, not as
                    ' Guid.Empty, so callers can still tell "no booker" apart.
                    Return Nothing
                End If
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Guid?)
            ' A null Guid? is accepted and stored, unlike the string setters, so Booker can be
            ' cleared to no value.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid? = ItemModel.Booker
            If Me.ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
                'Notify the UI of the change
                Me.RaisePropertyChanged("Booker")
                'If a Boolean NULL pattern is implemented then there may be an IsChecked property for this property
                Me.RaisePropertyChanged("Booker_Visible")
                'Update calc fields

            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True 'oh for a many-to-many event !!!
            Me.Modified = True
            Me.PropertyModified("Booker", OldValue)
        End Set
    End Property
    Public ReadOnly Property Booker_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("Booker", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return strReturn
        End Get
    End Property
    Public Property Booker_IsChecked As Boolean
        'This property is usually paired with a Boolean property which has been adapted to be nullable.
        ' this indicates whether the underlying value has a Value (=True) or is Nothing(=False)
        ' Attach this verbatim is ok, otherwise wire up to the UI
        Get
            ' True when Booker holds a Guid, False when it is Nothing. This getter reads
            ' through the Booker property, so in design mode it reports True.
            Return Booker.HasValue
        End Get
        Set(value As Boolean)
            ' The old flag is taken before Booker is written, so PropertyModified records the
            ' state before this set.
            Dim OldIsChecked As Boolean = Booker.HasValue
            'This "IsChecked" calculates if the Nullable underlying value has a value.
            'True = has a value, False = does not have a value
            If value = False Then
                ' Assigning Booker runs that property's own setter, which marks the model and
                ' parent as modified and logs a Booker change in addition to the
                ' Booker_IsChecked entry below.
                Booker = Nothing
            End If
            Me.RaisePropertyChanged("Booker_IsChecked")
            Me.RaisePropertyChanged("Booker_Visible")
            Me.PropertyModified("Booker_IsChecked", OldIsChecked)
        End Set
    End Property
    Public ReadOnly Property Booker_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        '//ViewOnly mode
                        If Booker Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Add mode,no work needs to be done
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property Booker_ToolTip As String
        Get
            Dim strReturn As String = MyBase.UserDefinedToolTip("Booker")
            'If user returns blank, then automatically get the Model's tooltip
            If strReturn = "" Then strReturn = ""
            Return strReturn
        End Get
    End Property
    <VSEditor("tblApplication", "BookerEmail", MaxLength:=100)>
    Public Property BookerEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BookerEmail Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.BookerEmail
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing e-mail is ignored, so clearing must pass "". The 100-character limit
            ' is declared only in the attribute.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.BookerEmail
            If Me.ChangePropertyValue(ItemModel.BookerEmail, value, "BookerEmail") Then
                'Notify the UI of the change
                Me.RaisePropertyChanged("BookerEmail")
                'Update calc fields

            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True 'oh for a many-to-many event !!!
            Me.Modified = True
            Me.PropertyModified("BookerEmail", OldValue)
        End Set
    End Property
    Public ReadOnly Property BookerEmail_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("BookerEmail", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("BookerEmail", "Booker Email")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property BookerEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("BookerEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        '//ViewOnly mode
                        If BookerEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Add mode,no work needs to be done
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property BookerEmail_ToolTip As String
        Get
            Dim strReturn As String = MyBase.UserDefinedToolTip("BookerEmail")
            'If user returns blank, then automatically get the Model's tooltip
            If strReturn = "" Then strReturn = ""
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue("Cost", strReturn) = False Then
                'User has not provided a formatted reply, so use the Formatted labels built in to this ViewModel API.
                strReturn = $"{Me.Cost:c}"
            End If
            Return strReturn
        End Get
    End Property
    <VSEditor("tblApplication", "Cost")>
    Public Property Cost As Decimal 'Cannot be null, so value types should be initialialised to defaults
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Cost
            ' With no model, this returns 0, which Cost_Visible treats as empty in ViewOnly
            ' mode.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Decimal = ItemModel.Cost
            If Me.ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                'Notify the UI of the change
                Me.RaisePropertyChanged("Cost")
                'Update calc fields
                Me.RaisePropertyChanged("Cost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True 'oh for a many-to-many event !!!
            Me.Modified = True
            Me.PropertyModified("Cost", OldValue)
        End Set
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("Cost", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property Cost_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        '//ViewOnly mode
                        If Cost = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Add mode,no work needs to be done
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim strReturn As String = MyBase.UserDefinedToolTip("Cost")
            'If user returns blank, then automatically get the Model's tooltip
            If strReturn = "" Then strReturn = ""
            Return strReturn
        End Get
    End Property
    <VSEditor("tblApplication", "CreditAccount")>
    Public Property CreditAccount As Boolean 'Cannot be null, so value types should be initialialised to defaults
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.CreditAccount
            ' With no model, this returns False, which is indistinguishable from a real
            ' unchecked flag.
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Boolean = ItemModel.CreditAccount
            If Me.ChangePropertyValue(ItemModel.CreditAccount, value, "CreditAccount") Then
                'Notify the UI of the change
                Me.RaisePropertyChanged("CreditAccount")
                'Update calc fields

            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True 'oh for a many-to-many event !!!
            Me.Modified = True
            Me.PropertyModified("CreditAccount", OldValue)
        End Set
    End Property
    Public ReadOnly Property CreditAccount_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CreditAccount", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("CreditAccount", "Credit Account")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property CreditAccount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("CreditAccount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.MasterSwitch
                    ' CreditAccount is always visible under MasterSwitch, so False is shown as
                    ' a real value rather than hidden as empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        '//ViewOnly mode
                        Return True
                    Else
                        'Add mode,no work needs to be done
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property CreditAccount_ToolTip As String
        Get
            Dim strReturn As String = MyBase.UserDefinedToolTip("CreditAccount")
            'If user returns blank, then automatically get the Model's tooltip
            If strReturn = "" Then strReturn = ""
            Return strReturn
        End Get
    End Property

End Class
