' Holds one teacher row of the diary entry being edited: the chosen teacher, contract, payment
' mode, allowances and task result. It reads every lookup list through the owning
' EditDiaryInfoViewModel and sets that owner's Modified flag when the row is edited. There are
' three constructors: one loads a stored DiaryViewModel, one takes the first available teacher,
' and one takes a teacher by ID. Choosing a teacher picks a contract, and through IsContract that
' sets PaymentType, which drives which payment controls show. The menu command removes this row
' from the owner's makeup or regular teacher list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class DiaryTeacherViewModel
    Inherits BaseViewModel

#Region "Public Variables"

    ''' <summary>
    ''' The owning editor. Nearly every lookup and derived property dereferences it, so each
    ''' constructor assigns it before reading anything else.
    ''' </summary>
    Private m_EditDiaryInfoViewModel As EditDiaryInfoViewModel

    Public Property EditDiaryInfoViewModel() As EditDiaryInfoViewModel
        Get
            Return m_EditDiaryInfoViewModel
        End Get
        Set(ByVal value As EditDiaryInfoViewModel)
            If ChangePropertyValue(m_EditDiaryInfoViewModel, value) Then
                RaisePropertyChanged("EditDiaryInfoViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts False and is never set in this class; while True, AllowTeacherSelect returns False.
    ''' </summary>
    Private m_ExistingTeacherRecord As Boolean = False

    Public Property ExistingTeacherRecord() As Boolean
        Get
            Return m_ExistingTeacherRecord
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ExistingTeacherRecord, value) Then
                RaisePropertyChanged("ExistingTeacherRecord")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Payment mode code. "C" makes IsContract True and, with at least one contract, shows the
    ''' contract picker. "A" shows the ad hoc amount. The third constructor can store "N", which
    ''' shows neither.
    ''' </summary>
    Private m_PaymentType As String

    Public Property PaymentType() As String
        Get
            Return m_PaymentType
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_PaymentType, value) Then
                RaisePropertyChanged("PaymentType")
                ' The two visibility properties have no setters of their own, so they are raised
                ' here because both are computed from PaymentType.
                RaisePropertyChanged("TeacherContract_Visible")
                RaisePropertyChanged("AdhocPayment_Visible")
            End If
        End Set
    End Property

    Private m_AdhocPayment As Decimal
    Public Property AdhocPayment() As Decimal
        Get
            Return m_AdhocPayment
        End Get
        Set(ByVal value As Decimal)
            If ChangePropertyValue(m_AdhocPayment, value) Then
                RaisePropertyChanged("AdhocPayment")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets a value indicating if the  control is visible.
    ''' <para>Value: If PaymentType = "A" then True else False</para>
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Visible As Boolean
        Get
            Return PaymentType = "A"
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the tooltip for the  control.
    ''' <para>Value: "Enter the amount paid for each session"</para> 
    ''' </summary>
    Public ReadOnly Property AdhocPayment_ToolTip As String
        Get
            Return "Enter the amount paid for each session"
        End Get
    End Property

    Public ReadOnly Property AdhocPayment_Formatted As String
        Get
            ' "{0:c}" applies the current culture's currency format, so 12.5 shows as 12.50 with
            ' that culture's currency symbol.
            Return String.Format("{0:c}", AdhocPayment)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the label for the  control.
    ''' <para>Value: "Adhoc"</para> 
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Label As String
        Get
            Return "Adhoc"
        End Get
    End Property

    Private m_TravelDistance As Decimal

    Public Property TravelDistance() As Decimal
        Get
            Return m_TravelDistance
        End Get
        Set(ByVal value As Decimal)
            If ChangePropertyValue(m_TravelDistance, value) Then
                RaisePropertyChanged("TravelDistance")
            End If
        End Set
    End Property

    Public ReadOnly Property TravelDistance_Visible As Boolean
        Get
            ' Visible for any configured travel mode other than None.
            Return XperiosViewModel.CurrentConfiguration.CalculateTeacherTravel <> ConfigurationModel.CalculateTeacherTravelEnum.None
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the tooltip for the  control.
    ''' <para>Value: "Travel distance"</para> 
    ''' </summary>
    Public ReadOnly Property TravelDistance_ToolTip As String
        Get
            Return "Travel distance"
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Formatted As String
        Get
            ' Uses the same currency format as the payment amount.
            Return String.Format("{0:c}", TravelDistance)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the label for the  control.
    ''' <para>Value: "Travel Distance"</para> 
    ''' </summary>
    Public ReadOnly Property TravelDistance_Label As String
        Get
            Return "Travel Distance"
        End Get
    End Property

    Private m_TravelAllowance As Integer

    Public Property TravelAllowance() As Integer
        Get
            Return m_TravelAllowance
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_TravelAllowance, value) Then
                RaisePropertyChanged("TravelAllowance")
            End If
        End Set
    End Property

    Public ReadOnly Property TravelAllowance_Visible As Boolean
        Get
            Return XperiosViewModel.CurrentConfiguration.UseTeacherTravelAllowance
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the tooltip for the  control.
    ''' <para>Value: "Travel allowance in minutes"</para> 
    ''' </summary>
    Public ReadOnly Property TravelAllowance_ToolTip As String
        Get
            Return "Travel allowance in minutes"
        End Get
    End Property

    Public ReadOnly Property TravelAllowance_Formatted As String
        Get
            ' Formats the integer minutes with the currency format, so 15 shows as 15.00 with the
            ' culture's currency symbol.
            Return String.Format("{0:c}", TravelAllowance)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the label for the  control.
    ''' <para>Value: "Travel Allowance"</para> 
    ''' </summary>
    Public ReadOnly Property TravelAllowance_Label As String
        Get
            Return "Travel Allowance"
        End Get
    End Property

    Private m_BreakAllowance As Integer

    Public Property BreakAllowance() As Integer
        Get
            Return m_BreakAllowance
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_BreakAllowance, value) Then
                RaisePropertyChanged("BreakAllowance")
            End If
        End Set
    End Property

    Public ReadOnly Property BreakAllowance_Visible As Boolean
        Get
            Return XperiosViewModel.CurrentConfiguration.UseTeacherBreakAllowance
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the tooltip for the  control.
    ''' <para>Value: "Break allowance in minutes"</para> 
    ''' </summary>
    Public ReadOnly Property BreakAllowance_ToolTip As String
        Get
            Return "Break allowance in minutes"
        End Get
    End Property

    Public ReadOnly Property BreakAllowance_Formatted As String
        Get
            ' Same currency formatting as the travel allowance.
            Return String.Format("{0:c}", BreakAllowance)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the label for the  control.
    ''' <para>Value: "Break Allowance"</para> 
    ''' </summary>
    Public ReadOnly Property BreakAllowance_Label As String
        Get
            Return "Break Allowance"
        End Get
    End Property

    '''  <summary>
    ''' Gets a value indicating if the teacher contract selection is visible.
    '''  <para>Value: If PaymentType = "C" And more than 0 available then True else False</para>
    '''  </summary>
    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            ' Needs both contract payment and at least one contract of the teacher.
            Return PaymentType = "C" AndAlso FilteredTeacherContractLK.Count > 0
        End Get
    End Property

    '''  <summary>
    ''' Gets or sets the tooltip for the ComboBox control.
    ''' <para>Value: "Select the Teachers Contract to be applied to this activity"</para>
    ''' </summary>
    Public ReadOnly Property TeacherContract_ToolTip As String
        Get
            Return "Select the Teachers Contract to be applied to this activity"
        End Get
    End Property

    ''' <summary>
    ''' Starts True for every row; nothing in this class clears it.
    ''' </summary>
    Private m_AllowDeleteTeacher As Boolean = True

    Public Property AllowDeleteTeacher() As Boolean
        Get
            Return m_AllowDeleteTeacher
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_AllowDeleteTeacher, value) Then
                RaisePropertyChanged("AllowDeleteTeacher")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Has no backing field; it is a view of PaymentType as contract ("C") versus ad hoc ("A").
    ''' </summary>
    Public Property IsContract() As Boolean
        Get
            Return PaymentType = "C"
        End Get
        Set(ByVal value As Boolean)

            ' Contract payment selects the primary contract, falling back to the teacher's first
            ' one, and Nothing if there is none. Ad hoc payment clears the contract.
            If value Then
                PaymentType = "C"
                ' If() returns the primary contract when one exists, otherwise the first contract,
                ' otherwise Nothing.
                LKTeacherContractViewModel = If((From x In FilteredTeacherContractLK Where x.PrimaryContract = True).FirstOrDefault, FilteredTeacherContractLK.FirstOrDefault)
            Else
                PaymentType = "A"
                LKTeacherContractViewModel = Nothing

            End If
            ' Unlike the other setters, this one marks the owner modified and raises IsContract
            ' even when the value is unchanged.
            If EditDiaryInfoViewModel IsNot Nothing Then
                EditDiaryInfoViewModel.Modified = True
            End If
            RaisePropertyChanged("IsContract")
        End Set
    End Property

    ''' <summary>
    ''' True when the chosen teacher has at least one contract. The constructors and the
    ''' LKTeacherViewModel setter set it.
    ''' </summary>
    Private m_ContractedTeacher As Boolean

    Public Property ContractedTeacher() As Boolean
        Get
            Return m_ContractedTeacher
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ContractedTeacher, value) Then
                RaisePropertyChanged("ContractedTeacher")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing until the editor has both a selected activity and a task result. For
    ''' example, if the editor's result is delivered and the activity is a make-up, only delivered
    ''' results with MakeupRequired remain.
    ''' </summary>
    Public ReadOnly Property AvailableTaskResultLK As List(Of LKTaskResultViewModel)
        Get
            If EditDiaryInfoViewModel.SelectedActivity Is Nothing OrElse EditDiaryInfoViewModel.LKTaskResultViewModel Is Nothing Then Return Nothing
            ' The first filter keeps only results whose MarkAsDelivered flag matches the editor's
            ' current result.
            Dim x As IEnumerable(Of LKTaskResultViewModel) = EditDiaryInfoViewModel.TaskResultLK.Where(Function(y) y.MarkAsDelivered = EditDiaryInfoViewModel.LKTaskResultViewModel.MarkAsDelivered)
            ' MadeUp is checked before MakeUp. An activity with both flags is filtered on
            ' MadeUp only. A task result's made-up and make-up flags are read as the entry's own
            ' list (EditDiaryInfoViewModel.AvailableTaskResultLK) reads them: a made-up session
            ' offers results needing no makeup, a make-up session those needing one.
            If EditDiaryInfoViewModel.SelectedActivity.MadeUp Then
                x = x.Where(Function(y) y.MakeupRequired = False)
            ElseIf EditDiaryInfoViewModel.SelectedActivity.MakeUp Then
                x = x.Where(Function(y) y.MakeupRequired)
            End If
            If EditDiaryInfoViewModel.LKTaskResultViewModel.MarkAsDelivered = False Then
                x = x.Where(Function(y) Not y.MarkAsDelivered)
            End If
            Return x.ToList
        End Get
    End Property

    Private m_LKTaskResultViewModel As LKTaskResultViewModel

    Public Property LKTaskResultViewModel() As LKTaskResultViewModel
        Get
            Return m_LKTaskResultViewModel
        End Get
        Set(ByVal value As LKTaskResultViewModel)
            If ChangePropertyValue(m_LKTaskResultViewModel, value) Then
                RaisePropertyChanged("LKTaskResultViewModel")
                RaisePropertyChanged("TaskResult_TaskResultDsc")
                RaisePropertyChanged("TaskResult_ColourHex_Formatted")
                ' Flags the owner only on a real change. The first constructor writes the field
                ' directly, so loading a stored row leaves Modified alone, while the second
                ' constructor goes through this setter.
                EditDiaryInfoViewModel.Modified = True
            End If

        End Set
    End Property

    Public ReadOnly Property TaskResult_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
        End Get
    End Property

    Public ReadOnly Property TaskResult_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("TaskResult_ToolTip", "Select Task Result")
        End Get
    End Property

    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            ' Shown only when the editor has a task result and holds more than one teacher row.
            Return EditDiaryInfoViewModel.LKTaskResultViewModel IsNot Nothing AndAlso EditDiaryInfoViewModel.DiaryTeacherList.Count > 1
        End Get
    End Property

    Public ReadOnly Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            ' Pass-through to the editor's full teacher list, which the first constructor uses to
            ' resolve a stored TeacherID.
            Return EditDiaryInfoViewModel.TeacherLK
        End Get
    End Property

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            ' Pass-through to the editor's teachers still free to add, which the other two
            ' constructors draw from.
            Return EditDiaryInfoViewModel.AvailableTeacherLK
        End Get
    End Property

    Private m_LKTeacherViewModel As LKTeacherViewModel

    Public Property LKTeacherViewModel() As LKTeacherViewModel
        Get
            Return m_LKTeacherViewModel
        End Get
        Set(ByVal value As LKTeacherViewModel)
            ' The new teacher must be in place before the contract is picked, because
            ' FilteredTeacherContractLK filters on it. For example, a teacher with contracts X and
            ' Y, where Y is primary, gets Y, PaymentType "C" and ContractedTeacher True. A teacher
            ' with none gets Nothing, PaymentType "A" and False.
            If ChangePropertyValue(m_LKTeacherViewModel, value) Then
                RaisePropertyChanged("LKTeacherViewModel")
                RaisePropertyChanged("FilteredTeacherContractLK")
                ' Prefers the primary contract, falling back to the teacher's first one.
                ' Nothing when the list is empty.
                LKTeacherContractViewModel = (If(FilteredTeacherContractLK.Where(Function(x) x.PrimaryContract = True).FirstOrDefault, FilteredTeacherContractLK.FirstOrDefault))
                If LKTeacherContractViewModel Is Nothing Then
                    IsContract = False
                    ContractedTeacher = False
                Else
                    ' Setting IsContract repeats the primary-or-first contract choice and marks
                    ' the owner modified.
                    IsContract = True
                    ContractedTeacher = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The contracts of this row's teacher; none while no teacher is chosen. A new list is built
    ''' on every read, so Count and Any re-run the filter.
    ''' </summary>
    Public ReadOnly Property FilteredTeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            ' Reads the field rather than the property. With no teacher the predicate is False for
            ' every contract, so the list is empty.
            Return EditDiaryInfoViewModel.TeacherContractLK.Where(Function(x) m_LKTeacherViewModel IsNot Nothing AndAlso x.TeacherID = m_LKTeacherViewModel.ID).ToList()
        End Get
    End Property

    Private m_LKTeacherContractViewModel As LKTeacherContractViewModel

    Public Property LKTeacherContractViewModel() As LKTeacherContractViewModel
        Get
            Return m_LKTeacherContractViewModel
        End Get

        Set(ByVal value As LKTeacherContractViewModel)
            ' Assigns without ChangePropertyValue, so every set, even to the same contract, raises
            ' the change and flags the owner. The constructors write the field directly so that
            ' setting up a row does not flag the owner.
            m_LKTeacherContractViewModel = value
            RaisePropertyChanged("LKTeacherContractViewModel")


            EditDiaryInfoViewModel.Modified = True
        End Set
    End Property

    Public ReadOnly Property AllowTeacherSelect As Boolean
        Get
            ' The teacher can be changed only on a row that is not an existing record, and only
            ' when the editor allows several teachers.
            Return ExistingTeacherRecord = False AndAlso EditDiaryInfoViewModel.AllowMultiTeacher
        End Get
    End Property

    Private m_DiaryID As Guid

    Public Property DiaryID() As Guid
        Get
            Return m_DiaryID
        End Get
        Set(ByVal value As Guid)
            If ChangePropertyValue(m_DiaryID, value) Then
                RaisePropertyChanged("DiaryID")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Builds a row from a stored diary record. The teacher field is set first because the contract
    ''' lookup only searches that teacher's contracts, so a stored contract ID belonging to another
    ''' teacher resolves to Nothing.
    ''' </summary>
    Public Sub New(EditDiaryInfoViewModel As EditDiaryInfoViewModel, TeacherDiaryViewModel As DiaryViewModel)
        Me.EditDiaryInfoViewModel = EditDiaryInfoViewModel


        m_LKTeacherViewModel = (From x In TeacherLK Where x.ID = TeacherDiaryViewModel.TeacherID).FirstOrDefault
        m_LKTeacherContractViewModel = (From x In FilteredTeacherContractLK Where x.ID = TeacherDiaryViewModel.TeacherContract).FirstOrDefault
        m_LKTaskResultViewModel = (From x In EditDiaryInfoViewModel.TaskResultLK Where x.ID = TeacherDiaryViewModel.TaskResult).FirstOrDefault
        ' The remaining values go through the setters, which raise change notices but do not touch
        ' the owner's Modified flag.
        PaymentType = TeacherDiaryViewModel.PaymentType
        AdhocPayment = TeacherDiaryViewModel.AdhocPayment
        TravelAllowance = TeacherDiaryViewModel.TravelAllowance
        BreakAllowance = TeacherDiaryViewModel.BreakAllowance
        ' True when the teacher has at least one contract, whatever the stored payment type.
        ContractedTeacher = FilteredTeacherContractLK.Any
        DiaryID = TeacherDiaryViewModel.DiaryID
    End Sub

    Public Sub New(EditDiaryInfoViewModel As EditDiaryInfoViewModel)
        Me.EditDiaryInfoViewModel = EditDiaryInfoViewModel

        ' Takes the first teacher still available, or Nothing when none is left, in which case the
        ' contract list is empty.
        m_LKTeacherViewModel = AvailableTeacherLK.FirstOrDefault
        ' Matches only a contract whose ID equals Nothing, the default of its type. With no such
        ' contract the field stays Nothing and PaymentType becomes "A".
        m_LKTeacherContractViewModel = (From x In FilteredTeacherContractLK Where x.ID = Nothing).FirstOrDefault
        PaymentType = If(m_LKTeacherContractViewModel Is Nothing, "A", "C")
        AdhocPayment = 0.0
        TravelAllowance = 0
        BreakAllowance = 0
        ContractedTeacher = FilteredTeacherContractLK.Any
        ' Copies the editor's current task result through the setter, which marks the owner
        ' modified.
        LKTaskResultViewModel = EditDiaryInfoViewModel.LKTaskResultViewModel
    End Sub

    ''' <summary>
    ''' Picks the given teacher only from the available list. If the ID is not there, the teacher
    ''' and contract stay Nothing.
    ''' </summary>
    Public Sub New(EditDiaryInfoViewModel As EditDiaryInfoViewModel, TeacherID As Guid)
        Me.EditDiaryInfoViewModel = EditDiaryInfoViewModel

        m_LKTeacherViewModel = AvailableTeacherLK.Where(Function(x) x.ID = TeacherID).FirstOrDefault
        m_LKTeacherContractViewModel = (From x In FilteredTeacherContractLK Where x.ID = Nothing).FirstOrDefault
        ' This constructor stores "N" when no contract matched. It leaves ContractedTeacher, the
        ' task result and DiaryID at their defaults.
        PaymentType = If(m_LKTeacherContractViewModel Is Nothing, "N", "C")
        AdhocPayment = 0.0
        TravelAllowance = 0
        BreakAllowance = 0
    End Sub

    Public Sub ItemClicked()


    End Sub

#Region "Commands"

    Private m_TextChangedCommand As Object

    Public ReadOnly Property TextChangedCommand() As Object
        Get
            ' Built on first read from the ICommandFactory resolved by Bootstrapper, then cached
            ' in the field for later reads.
            If m_TextChangedCommand Is Nothing Then
                Dim commandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_TextChangedCommand = commandFactory.CreateTextChangedCommandInstance(AddressOf TextChangedCommandExecute, AddressOf TextChangedCommandCanExecute)
            End If
            Return m_TextChangedCommand
        End Get
    End Property

    ''' <summary>
    ''' Any text edit in the row marks the owner modified; the paired CanExecute always allows it.
    ''' </summary>
    Public Sub TextChangedCommandExecute(parameter As Object)
        If EditDiaryInfoViewModel IsNot Nothing Then
            EditDiaryInfoViewModel.Modified = True
        End If
    End Sub

    Public Function TextChangedCommandCanExecute(parameter As Object) As Boolean
        Return True
    End Function

    Private m_MenuCommand As Object

    Public ReadOnly Property MenuCommand() As Object
        Get
            ' Same lazy build and caching as TextChangedCommand, using the plain command factory
            ' method.
            If m_MenuCommand Is Nothing Then
                Dim commandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_MenuCommand = commandFactory.CreateCommandInstance(AddressOf MenuCommandExecute, AddressOf MenuCommandCanExecute)
            End If
            Return m_MenuCommand
        End Get
    End Property

    ''' <summary>
    ''' Only the "DeleteTeacher" parameter does anything; other values are ignored.
    ''' </summary>
    Public Sub MenuCommandExecute(Parameter As Object)
        If CStr(Parameter) = "DeleteTeacher" Then
            ' The editor's MakeupTeachersSelected flag decides whether the row is removed from the
            ' makeup list or the regular list.
            If EditDiaryInfoViewModel.MakeupTeachersSelected Then
                ' Finds this row by reference identity, not by teacher, so only this exact
                ' instance is removed.
                Dim item = (From x In EditDiaryInfoViewModel.MakeupDiaryTeacherList Where x Is Me).FirstOrDefault
                EditDiaryInfoViewModel.MakeupDiaryTeacherList.Remove(item)
                ' Selection moves to the first remaining row, or Nothing once the list is empty.
                ' The filtered list is then raised so the view re-reads it.
                EditDiaryInfoViewModel.SelectedTeacher = EditDiaryInfoViewModel.MakeupDiaryTeacherList.FirstOrDefault
                EditDiaryInfoViewModel.RaisePropertyChanged("MakeupFilteredDiaryTeacherList")
                EditDiaryInfoViewModel.Modified = True
            Else
                ' Same removal as the makeup branch, applied to the regular teacher list and its
                ' filtered view.
                Dim item = (From x In EditDiaryInfoViewModel.DiaryTeacherList Where x Is Me).FirstOrDefault
                EditDiaryInfoViewModel.DiaryTeacherList.Remove(item)
                EditDiaryInfoViewModel.SelectedTeacher = EditDiaryInfoViewModel.DiaryTeacherList.FirstOrDefault
                EditDiaryInfoViewModel.RaisePropertyChanged("FilteredDiaryTeacherList")
                EditDiaryInfoViewModel.Modified = True
            End If

        End If
    End Sub

    Public Function MenuCommandCanExecute(Parameter As Object) As Boolean
        Return True
    End Function

#End Region

End Class
