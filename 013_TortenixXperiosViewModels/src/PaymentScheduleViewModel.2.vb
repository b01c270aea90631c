' Per-field binding layer for one payment schedule row, with properties for invoice type, card
' last four digits, schedule key, status and academic-year lookups. Each field getter reads the
' bound ItemModel first, then the LKPaymentScheduleViewModel lookup by column name, and otherwise
' returns Nothing. Each setter writes only to ItemModel, raises change notifications and flags the
' row, and when attached the parent collection, as modified. Companion _Label, _Visible, _ToolTip
' and _Formatted properties consult user-defined overrides before falling back to language strings
' or built-in code tables. The constructor must assign the parent, model and lookup before it
' calls InitialiseViewModel.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PaymentScheduleViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Builds a row view model; ParentCollection may be Nothing, in which case ParentViewModel is
    ''' also Nothing through the null-conditional access and the row works standalone.
    ''' </summary>
    Public Sub New(ParentCollection As PaymentScheduleViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)
        ' These fields are assigned before InitialiseViewModel runs at the end, so the
        ' initialisation sees the final parent, model, lookup and attach flag.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached rows join the parent's VmList; a detached row never appears there, and the
        ' Modified cascades below skip the parent for it as well.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "PaymentSchedules"

        ' This repeats what is done in the Initialiser, but has to be done here 
        ' because the LKViewModel has not been setup when the Initialise method
        ' is called via New() in the ListItemBaseViewModel.
        If TypeOf LKViewModel Is LKPaymentScheduleViewModel Then
            Me.LKPaymentScheduleViewModel.LKPaymentScheduleModel = CType(Me.LKPaymentScheduleViewModel.LKPaymentScheduleModel, LKPaymentScheduleModel)
        End If

        ' Runs last so the initialisation sees the lookup passed to this constructor rather than
        ' the state present during the base construction.
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Override that supplies a new LKPaymentScheduleViewModel wrapping an empty
    ''' LKPaymentScheduleModel, so that the typed LKPaymentScheduleViewModel accessor resolves to
    ''' this type and does not fail its cast.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim lkvm As New LKPaymentScheduleViewModel With {
                .LKPaymentScheduleModel = New LKPaymentScheduleModel
        }
        Me.LKViewModel = lkvm
    End Sub

#Region "InvoiceType"

    ''' <summary>
    ''' Display text for InvoiceType; a user-supplied formatted value wins, otherwise the numeric
    ''' code is mapped to fixed English text.
    ''' </summary>
    Public ReadOnly Property InvoiceType_Formatted As String
        Get
            Dim val As String = ""
            ' UserGetFormattedValue fills val by reference and returns True when user code handled
            ' the field, so the built-in table below is skipped.
            If Not UserGetFormattedValue("InvoiceType", val) Then
                ' Example: InvoiceType 13 gives "Study" and 2 gives "Termly Invoice"; codes 3, 5
                ' to 10, 14, anything above 15 and Nothing all fall to Case Else and give an empty
                ' string.
                Select Case InvoiceType
                    Case 1
                        val = "Yearly Invoice"
                    Case 11
                        val = "Audition"
                    Case 12
                        val = "Event"
                    Case 13
                        val = "Study"
                    Case 15
                        val = "Exams Sessions"
                    Case 2
                        val = "Termly Invoice"
                    Case 4
                        val = "School Invoice"
                    Case Else
                        val = ""
                End Select

            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the InvoiceType column of tblPaymentSchedule
    ''' for the editor.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "InvoiceType")>
    Public Property InvoiceType As Byte?
        Get
            ' Design mode returns a sample code so the designer shows "Yearly Invoice" through
            ' InvoiceType_Formatted.
            If IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceType
            ElseIf LKPaymentScheduleViewModel IsNot Nothing Then
                Return LKPaymentScheduleViewModel.GetValue(Of Byte?)("InvoiceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte?)
            ' Setting Nothing is ignored, and so is any set on a lookup-only row with no
            ' ItemModel; such a row is read-only.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim PreviousValue As Byte? = ItemModel.InvoiceType
                ' Only the change notifications depend on ChangePropertyValue's result; the
                ' modified flags and PropertyModified below run even when the value is unchanged.
                If Me.ChangePropertyValue(Of Byte)(ItemModel.InvoiceType, value.Value, "InvoiceType") Then
                    RaisePropertyChanged("InvoiceType")
                    RaisePropertyChanged("InvoiceType_Formatted")
                End If
                ' Dirty state is marked at three levels: the model, the parent collection when
                ' attached, and this row. PropertyModified then receives the value captured before
                ' the write.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("InvoiceType", PreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text: a user-defined label description first, else the language string for key
    ''' "InvoiceType" with "Invoice Type" as its fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceType_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("InvoiceType", val) Then
                val = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Notspecified and Show both make the field visible; any other visibility result hides it. The
    ''' view-mode branch currently has no effect on the result.
    ''' </summary>
    Public ReadOnly Property InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One visibility property exists per invoice type option, each keyed "InvoiceType_" plus the
    ''' option name, so user code can hide single choices; they default to visible unless user code
    ''' returns something other than Notspecified or Show.
    ''' </summary>
    Public ReadOnly Property InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_SchoolInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_SchoolInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip: a user-defined tooltip first, else the language string for key
    ''' "InvoiceType_ToolTip".
    ''' </summary>
    Public ReadOnly Property InvoiceType_ToolTip As String
        Get
            Dim val As String = UserDefinedToolTip("InvoiceType")
            ' VB string equality treats Nothing as equal to "", so a missing user tooltip also
            ' falls through to the language default.
            If val = "" Then
                val = XperiosLanguage.GetLanguageString("InvoiceType_ToolTip", "Enter Invoice Type")
            End If
            Return val
        End Get
    End Property

#End Region

#Region "Last4Digits"

    ''' <summary>
    ''' MaxLength 4 is declared only through the editor attribute; the setter below passes any
    ''' non-null string to the model without checking its length.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Last4Digits", MaxLength:=4)>
    Public Property Last4Digits As String
        Get
            If IsDesignMode Then Return "(Last4Digits Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Last4Digits
            ElseIf LKPaymentScheduleViewModel IsNot Nothing Then
                Return LKPaymentScheduleViewModel.GetValue(Of String)("Last4Digits")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same write pattern as InvoiceType: Nothing or a missing ItemModel ignores the set,
            ' and the dirty flags are raised whether or not the value changed.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.Last4Digits
                If Me.ChangePropertyValue(Of String)(ItemModel.Last4Digits, value, "Last4Digits") Then RaisePropertyChanged("Last4Digits")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Last4Digits", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Last4Digits_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Last4Digits", val) Then
                val = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' The field is always visible in edit mode; in view mode it is hidden when the value is empty
    ''' or Nothing (VB treats both as ""), unless user code overrides the result.
    ''' </summary>
    Public ReadOnly Property Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Last4Digits = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Last4Digits_ToolTip As String
        Get
            Dim val As String = UserDefinedToolTip("Last4Digits")
            If val = "" Then
                val = XperiosLanguage.GetLanguageString("Last4Digits_ToolTip", "Enter Last 4 Digits")
            End If
            Return val
        End Get
    End Property

#End Region

#Region "PaymentSchedule"

    ''' <summary>
    ''' Guid key of the schedule; Guid is a value type, so unlike the other setters there is no
    ''' Nothing check on the incoming value.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.PaymentSchedule
            ElseIf LKPaymentScheduleViewModel IsNot Nothing Then
                ' In lookup mode the key comes from the lookup's "ID" column rather than a column
                ' named PaymentSchedule.
                Return LKPaymentScheduleViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Any Guid is accepted, including a repeat of the current one; the dirty flags are
            ' still set in that case.
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.PaymentSchedule
                If Me.ChangePropertyValue(Of Guid)(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then RaisePropertyChanged("PaymentSchedule")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PaymentSchedule", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("PaymentSchedule", val) Then
                val = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visible under Notspecified or Show and hidden otherwise; ViewMode does not currently change
    ''' the outcome.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim val As String = UserDefinedToolTip("PaymentSchedule")
            If val = "" Then
                val = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
            End If
            Return val
        End Get
    End Property

#End Region

#Region "Status"

    ''' <summary>
    ''' Display text for the one-letter Status code, after any user-supplied formatted value.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Status", val) Then
                ' Example: "H" gives "Hold" and "P" gives "Processing"; Nothing, "" or any letter
                ' outside A, C, E, H, M, N, P gives an empty string.
                Select Case Status
                    Case "A"
                        val = "Active"
                    Case "C"
                        val = "Cancelled"
                    Case "E"
                        val = "End of Schedule"
                    Case "H"
                        val = "Hold"
                    Case "M"
                        val = "Modified Schedule"
                    Case "N"
                        val = "New Schedule"
                    Case "P"
                        val = "Processing"
                    Case Else
                        val = ""
                End Select

            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 in the editor matches the single-letter codes that Status_Formatted understands.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If IsDesignMode Then Return "A"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKPaymentScheduleViewModel IsNot Nothing Then
                Return LKPaymentScheduleViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' After a real change both Status and Status_Formatted are notified so bound display
            ' text refreshes along with the raw code.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.Status
                If Me.ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                    RaisePropertyChanged("Status_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Status", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Status", val) Then
                val = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode an empty or Nothing status hides the field; in edit mode it
                    ' stays visible so a value can be entered.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-code visibility properties follow, one per status letter and keyed "Status_" plus
    ''' the option name; each defaults to visible when user code returns Notspecified or Show.
    ''' </summary>
    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_EndOfSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_EndOfSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Hold_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Hold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ModifiedSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ModifiedSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_NewSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_NewSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Processing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Processing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip: a user-defined tooltip first, else the language string for key "Status_ToolTip".
    ''' </summary>
    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim val As String = UserDefinedToolTip("Status")
            If val = "" Then
                val = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return val
        End Get
    End Property

#End Region

#Region "User Defined LookupModel properties"

    ''' <summary>
    ''' Typed view of LKViewModel; CType yields Nothing when LKViewModel is Nothing and throws
    ''' InvalidCastException when it holds a different lookup type.
    ''' </summary>
    Public ReadOnly Property LKPaymentScheduleViewModel As LKPaymentScheduleViewModel
        Get
            Return CType(Me.LKViewModel, LKPaymentScheduleViewModel)
        End Get
    End Property

#End Region

#Region "Custom Properties"

    'Returns the root view model to which this property is attached (when attached)
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Delegates to the parent collection; a row created without a collection has no root
            ' and returns Nothing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

#End Region

#Region "AcademicYearLK"

    ''' <summary>
    ''' When the row belongs to a collection, all sibling rows read the same lookup list from it;
    ''' the private field is used only by standalone rows.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.AcademicYearLK
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' The setter always writes the private field, so a value assigned here is only read
            ' back while ParentCollection is Nothing.
            If Me.ChangePropertyValue(Of List(Of LKAcademicYearViewModel))(Me.m_AcademicYearLK, value, "") Then RaisePropertyChanged("AcademicYear")
        End Set
    End Property

    ''' <summary>
    ''' Options offered for selection: GetAvailableLK's result takes precedence, then the full list
    ''' filtered through FilterLookup under "AcademicYear", and Nothing when neither source exists.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' A non-null result is copied into a new List by ToList, so callers cannot change the
            ' sequence GetAvailableLK returned.
            Dim avail = Me.GetAvailableLK(Of LKAcademicYearViewModel)()
            If avail IsNot Nothing Then
                Return avail.ToList
            ElseIf AcademicYearLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "AcademicYearTermLK"

    ''' <summary>
    ''' Same sharing rule as AcademicYearLK: a parent collection's list when attached, otherwise
    ''' this row's own field, which the setter fills.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.AcademicYearTermLK
            Else
                Return m_AcademicYearTermLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            If Me.ChangePropertyValue(Of List(Of LKAcademicYearTermViewModel))(Me.m_AcademicYearTermLK, value, "") Then RaisePropertyChanged("AcademicYearTerm")
        End Set
    End Property

    ''' <summary>
    ''' Same precedence as AvailableAcademicYearLK, filtering under the key "AcademicYearTerm" when
    ''' no available list is supplied.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            Dim avail = Me.GetAvailableLK(Of LKAcademicYearTermViewModel)()
            If avail IsNot Nothing Then
                Return avail.ToList
            ElseIf AcademicYearTermLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "AcademicYear_AcademicYearDsc"

    ''' <summary>
    ''' Read-only text taken from the selected academic year's lookup entry; it has no setter, so it
    ''' changes only when that lookup changes.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If IsDesignMode Then Return "(AcademicYearDsc Value)"
            ' The null-conditional access returns Nothing when no academic year lookup entry is
            ' resolved, instead of throwing.
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", val) Then
                val = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' In view mode the field is hidden when the description is empty or Nothing; otherwise it
    ''' follows the usual Notspecified and Show rules.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If AcademicYear_AcademicYearDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYear_AcademicYearNo"

    ''' <summary>
    ''' Numeric companion of the description, read from the same academic year lookup entry.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If IsDesignMode Then Return 1
            ' If() falls back to 0 when the lookup entry is Nothing, so the Integer result is
            ' never Nothing.
            Return If(AcademicYear_AcademicYearLK?.AcademicYearNo, 0)
        End Get
    End Property

    ''' <summary>
    ''' The user-label key is "AcademicYear_AcademicYearNo", but the language fallback key is the
    ''' unprefixed "AcademicYearNo".
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", val) Then
                val = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return val
        End Get
    End Property

#End Region

End Class
