' Presents one card schedule line to a bound view. Each stored column gets a value property plus
' read-only label, visibility and tooltip companions, and the dates, amount and status also get a
' formatted-text companion. Values come from the loaded line model when there is one, otherwise
' from the lookup row LKCardScheduleLineViewModel, and design mode returns fixed samples instead.
' Each column setter reads and writes ItemModel directly, so the model must be present before a
' write; EnsureItemLoaded fetches it when only the lookup row is held. After an accepted write,
' the model, the line and, while Attached, the parent collection are flagged modified, and
' PropertyModified is told the value from before the write.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports System.Threading

Partial Public Class CardScheduleLineViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Member variables"
  ''' <summary>
  ''' Backing field for ParentCollection; that property's setter also copies the same collection
  ''' into the base class's ParentListCollection.
  ''' </summary>
  Private m_ParentCollection As CardScheduleLineViewModelCollection
#End Region

  '   Generated Properties
  Private m_CardSchedule_CardScheduleLK As LKCardScheduleViewModel
  Private m_CardTransaction1_CardTransactionLK As LKCardTransactionViewModel
  Private m_CardTransaction2_CardTransactionLK As LKCardTransactionViewModel
  Private m_CardTransaction3_CardTransactionLK As LKCardTransactionViewModel
  Private m_CardTransaction4_CardTransactionLK As LKCardTransactionViewModel
  Private m_CardTransactionManual_CardTransactionLK As LKCardTransactionViewModel
  Private m_CardTransactionNoticeEmail_ContactActivityItemLK As LKContactActivityItemViewModel
  Private m_CardTransaction1FailedEmail_ContactActivityItemLK As LKContactActivityItemViewModel
  Private m_CardTransaction2FailedEmail_ContactActivityItemLK As LKContactActivityItemViewModel
  Private m_CardTransaction3FailedEmail_ContactActivityItemLK As LKContactActivityItemViewModel
  Private m_CardTransaction4FailedEmail_ContactActivityItemLK As LKContactActivityItemViewModel
  Private m_CardTransactionSuccessEmail_ContactActivityItemLK As LKContactActivityItemViewModel

  Private m_NoticeContactActivityItem As LKContactActivityItemViewModel
  Private m_Fail1ContactActivityItem As LKContactActivityItemViewModel
  Private m_Fail2ContactActivityItem As LKContactActivityItemViewModel
  Private m_Fail3ContactActivityItem As LKContactActivityItemViewModel
  Private m_Fail4ContactActivityItem As LKContactActivityItemViewModel
  Private m_SuccessContactActivityItem As LKContactActivityItemViewModel

  Public Property ParentCollection As CardScheduleLineViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As CardScheduleLineViewModelCollection)
      ' An empty name is passed to ChangePropertyValue, and the ParentCollection notice is raised
      ' by hand instead. ParentListCollection is updated only on an actual change, so the typed
      ' and base references stay in step.
      If ChangePropertyValue(Of CardScheduleLineViewModelCollection)(m_ParentCollection, value, "") Then
        RaisePropertyChanged("ParentCollection")
        ParentListCollection = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Typed view over ItemModelBase: the getter returns the base value as a CardScheduleLineModel
  ''' and the setter stores into the base, so both names refer to the same model object. While it is
  ''' Nothing, getters fall back to the lookup row and the column setters cannot run.
  ''' </summary>
  Public Property ItemModel As Models.CardScheduleLineModel
    Get
      Return ItemModelBase
    End Get
    Set(value As Models.CardScheduleLineModel)
      ItemModelBase = value
    End Set
  End Property

#Region "DB Line: CardScheduleLine"
  ''' <summary>
  ''' Key of the line itself. When no model is loaded, the value is read from the lookup row's "ID"
  ''' column rather than from a column named after the property.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "CardScheduleLine")>
  Public Property CardScheduleLine() As Guid
    Get
      ' In design mode a fixed sample is returned, and neither the model nor the lookup row is
      ' consulted.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.CardScheduleLine
        ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
          Return LKCardScheduleLineViewModel.GetValue(Of Guid)("ID")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Guid)
      ' The setter dereferences ItemModel, so ItemModel must already be set; when only the lookup
      ' row is held, await EnsureItemLoaded first. The old value is captured here, before
      ' ChangePropertyValue runs, because PropertyModified needs it at the end.
      Dim OriginalValue As Guid = Me.ItemModel.CardScheduleLine
      If ChangePropertyValue(Of Guid)(Me.ItemModel.CardScheduleLine, value, NameOf(CardScheduleLine)) Then
        RaisePropertyChanged("CardScheduleLine")
      End If
      ' The steps from here on run even when ChangePropertyValue reported no change. Assigning the
      ' same key again still marks the model, the line and the attached parent as modified.
      Me.ItemModel.MarkAsModified()
      ' The parent collection is touched only while Attached, so a detached line flags no
      ' collection.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' Runs last, after every flag is set, with the property name, the pre-write value and True.
      PropertyModified(Of Guid)(NameOf(CardScheduleLine), OriginalValue, True)
    End Set
  End Property
  ''' <summary>
  ''' A user-supplied description wins when UserGetLabelDsc returns True. Otherwise
  ''' EnsembleViewModel.GetTextString looks up the property name, with the English caption as its
  ''' fallback text.
  ''' </summary>
  Public ReadOnly Property CardScheduleLine_Label() As String
    Get
      Dim LabelDesc As String = ""
      If Not UserGetLabelDsc(NameOf(CardScheduleLine), LabelDesc) Then
        LabelDesc = EnsembleViewModel.GetTextString(NameOf(CardScheduleLine), "Card Schedule Line")
      End If
      Return LabelDesc
    End Get
  End Property
  Public ReadOnly Property CardScheduleLine_Visible() As Boolean
    Get
      ' Hide and Show from UserCodeCheckVisibility are taken as given. For this key column Auto
      ' returns True in vertical and in every other view mode. Any other result falls through to
      ' False.
      Select Case UserCodeCheckVisibility(NameOf(CardScheduleLine))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VerticalView Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property CardScheduleLine_ToolTip() As String
    Get
      ' In VB, a comparison with "" is also true for Nothing, so a missing user tooltip and an
      ' empty one both get the default "Enter CardScheduleLine". NameOf keeps that text in step
      ' with a rename.
      Dim ToolTipText As String = UserDefinedToolTip(NameOf(CardScheduleLine))
      If ToolTipText = "" Then
        ToolTipText = "Enter " & NameOf(CardScheduleLine)
      End If
      Return ToolTipText
    End Get
  End Property
#End Region
#Region "DB Line: CardSchedule"
  ''' <summary>
  ''' Key of the owning schedule; when no model is loaded it is read from the lookup row's
  ''' "CardSchedule" column.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "CardSchedule")>
  Public Property CardSchedule() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.CardSchedule
        ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
          Return LKCardScheduleLineViewModel.GetValue(Of Guid)("CardSchedule")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Guid)
      ' Same write sequence as CardScheduleLine: capture the old value, notify only on a real
      ' change, flag the model, the line and the attached parent, then report the old value.
      Dim OriginalValue As Guid = Me.ItemModel.CardSchedule
      If ChangePropertyValue(Of Guid)(Me.ItemModel.CardSchedule, value, NameOf(CardSchedule)) Then
        RaisePropertyChanged("CardSchedule")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid)(NameOf(CardSchedule), OriginalValue, True)
    End Set
  End Property
  Public ReadOnly Property CardSchedule_Label() As String
    Get
      Dim LabelDesc As String = ""
      If Not UserGetLabelDsc(NameOf(CardSchedule), LabelDesc) Then
        LabelDesc = EnsembleViewModel.GetTextString(NameOf(CardSchedule), "Card Schedule")
      End If
      Return LabelDesc
    End Get
  End Property
  Public ReadOnly Property CardSchedule_Visible() As Boolean
    Get
      ' As with CardScheduleLine_Visible, Auto shows this column in every view mode.
      Select Case UserCodeCheckVisibility(NameOf(CardSchedule))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VerticalView Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property CardSchedule_ToolTip() As String
    Get
      ' Default text is "Enter CardSchedule" when no user tooltip is defined.
      Dim ToolTipText As String = UserDefinedToolTip(NameOf(CardSchedule))
      If ToolTipText = "" Then
        ToolTipText = "Enter " & NameOf(CardSchedule)
      End If
      Return ToolTipText
    End Get
  End Property
#End Region
#Region "DB Line: DueDate"
  ''' <summary>
  ''' A format supplied through UserGetFormattedValue takes priority over the built-in pattern.
  ''' </summary>
  Public ReadOnly Property DueDate_Formatted() As String
    Get
      Dim Formatted_Format As String = ""
      If UserGetFormattedValue(NameOf(DueDate), Formatted_Format) = False Then
        ' Two-digit day, abbreviated month name and two-digit year, joined by hyphens. The month
        ' abbreviation comes from the current UI culture. A Date is never Nothing, so when neither
        ' source exists the default Date.MinValue is formatted, not an empty string.
        Formatted_Format = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueDate)
      End If
      Return Formatted_Format
    End Get
  End Property
  <VSEditor("tblCardScheduleLine", "DueDate")>
  Public Property DueDate() As Date
    Get
      If Bootstrapper.isDesignMode Then
        ' Design sample, parsed by CDate.
        Return CDate("01-Jan-2000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.DueDate
        ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
          Return LKCardScheduleLineViewModel.GetValue(Of Date)("DueDate")
        Else
          ' With no model and no lookup row, Nothing becomes Date.MinValue, which DueDate_Visible
          ' treats as "no date".
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Date)
      Dim OriginalValue As Date = Me.ItemModel.DueDate
      If ChangePropertyValue(Of Date)(Me.ItemModel.DueDate, value, NameOf(DueDate)) Then
        RaisePropertyChanged("DueDate")
        ' DueDate_Formatted is derived from DueDate, so its notice is raised too, and bound text
        ' refreshes with the value.
        RaisePropertyChanged("DueDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Date)(NameOf(DueDate), OriginalValue, True)
    End Set
  End Property
  Public ReadOnly Property DueDate_Label() As String
    Get
      Dim LabelDesc As String = ""
      If Not UserGetLabelDsc(NameOf(DueDate), LabelDesc) Then
        LabelDesc = EnsembleViewModel.GetTextString(NameOf(DueDate), "Due Date")
      End If
      Return LabelDesc
    End Get
  End Property
  Public ReadOnly Property DueDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(DueDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VerticalView Then
            ' CDate(Nothing) is Date.MinValue. In vertical view, a due date that is unset or could
            ' not be read therefore hides the field; other view modes always show it.
            If DueDate = CDate(Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DueDate_ToolTip() As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip(NameOf(DueDate))
      If ToolTipText = "" Then
        ToolTipText = "Enter " & NameOf(DueDate)
      End If
      Return ToolTipText
    End Get
  End Property
#End Region
#Region "DB Line: ScheduleDate"
  ''' <summary>
  ''' Follows the DueDate_Formatted rule: a user format first, otherwise the same day-month-year
  ''' pattern in the current UI culture.
  ''' </summary>
  Public ReadOnly Property ScheduleDate_Formatted() As String
    Get
      Dim Formatted_Format As String = ""
      If UserGetFormattedValue(NameOf(ScheduleDate), Formatted_Format) = False Then
        Formatted_Format = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)
      End If
      Return Formatted_Format
    End Get
  End Property
  ''' <summary>
  ''' The getter and setter follow the DueDate pattern, including the Date.MinValue result when
  ''' neither the model nor the lookup row is present.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "ScheduleDate")>
  Public Property ScheduleDate() As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.ScheduleDate
        ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
          Return LKCardScheduleLineViewModel.GetValue(Of Date)("ScheduleDate")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Date)
      Dim OriginalValue As Date = Me.ItemModel.ScheduleDate
      If ChangePropertyValue(Of Date)(Me.ItemModel.ScheduleDate, value, NameOf(ScheduleDate)) Then
        RaisePropertyChanged("ScheduleDate")
        ' Keeps the formatted companion current whenever the stored date actually changes.
        RaisePropertyChanged("ScheduleDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Date)(NameOf(ScheduleDate), OriginalValue, True)
    End Set
  End Property
  Public ReadOnly Property ScheduleDate_Label() As String
    Get
      Dim LabelDesc As String = ""
      If Not UserGetLabelDsc(NameOf(ScheduleDate), LabelDesc) Then
        LabelDesc = EnsembleViewModel.GetTextString(NameOf(ScheduleDate), "Schedule Date")
      End If
      Return LabelDesc
    End Get
  End Property
  Public ReadOnly Property ScheduleDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ScheduleDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VerticalView Then
            ' A schedule date still at Date.MinValue hides the field in vertical view, and only
            ' there.
            If ScheduleDate = CDate(Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ScheduleDate_ToolTip() As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip(NameOf(ScheduleDate))
      If ToolTipText = "" Then
        ToolTipText = "Enter " & NameOf(ScheduleDate)
      End If
      Return ToolTipText
    End Get
  End Property
#End Region
#Region "DB Line: ProcessDate"
  ''' <summary>
  ''' ProcessDate is nullable, so this companion can stay empty where the other dates cannot.
  ''' </summary>
  Public ReadOnly Property ProcessDate_Formatted() As String
    Get
      Dim Formatted_Format As String = ""
      If UserGetFormattedValue(NameOf(ProcessDate), Formatted_Format) = False Then
        ' With no user format and no process date, the result stays "" instead of formatting a
        ' default value.
        If ProcessDate.HasValue Then
          Formatted_Format = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessDate)
        End If
      End If
      Return Formatted_Format
    End Get
  End Property
  <VSEditor("tblCardScheduleLine", "ProcessDate")>
  Public Property ProcessDate() As Date?
    Get
      If Bootstrapper.isDesignMode Then
        ' The sample Date is widened to Date? on return.
        Return CDate("01-Jan-2000")
      Else
        If Me.ItemModel IsNot Nothing Then
          If Me.ItemModel.ProcessDate.HasValue Then
            Return Me.ItemModel.ProcessDate
          Else
            Return Nothing
          End If
        ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
          ' The lookup row is read as Date?, so a missing process date stays empty instead of
          ' becoming Date.MinValue.
          Return LKCardScheduleLineViewModel.GetValue(Of Date?)("ProcessDate")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Date?)
      ' The old value may itself be empty. Passing it to PropertyModified as Date? records both
      ' setting and clearing a process date.
      Dim OriginalValue As Date? = Me.ItemModel.ProcessDate
      If ChangePropertyValue(Of Date?)(Me.ItemModel.ProcessDate, value, NameOf(ProcessDate)) Then
        RaisePropertyChanged("ProcessDate")
        RaisePropertyChanged("ProcessDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Date?)(NameOf(ProcessDate), OriginalValue, True)
    End Set
  End Property
  Public ReadOnly Property ProcessDate_Label() As String
    Get
      Dim LabelDesc As String = ""
      If Not UserGetLabelDsc(NameOf(ProcessDate), LabelDesc) Then
        LabelDesc = EnsembleViewModel.GetTextString(NameOf(ProcessDate), "Process Date")
      End If
      Return LabelDesc
    End Get
  End Property
  ''' <summary>
  ''' Checkbox view of ProcessDate: checked means a process date exists. Reading it goes through the
  ''' ProcessDate getter, so the lookup-row fallback applies.
  ''' </summary>
  Public Property ProcessDate_IsChecked() As Boolean
    Get
      Return ProcessDate.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim OriginalValue As Boolean = ProcessDate.HasValue
      ' Unchecking clears the date. Checking stores today's date with its time part removed
      ' through .Date, and this replaces any date already held, so checking an already checked box
      ' moves the date to today. Both paths go through the ProcessDate setter, which needs
      ' ItemModel and does the model and modified-flag work.
      If value = False Then
        ProcessDate = Nothing
      Else
        ProcessDate = CDate(DateTime.Now).Date
      End If
      ' The ProcessDate setter raises only ProcessDate and ProcessDate_Formatted, so these two
      ' notices are raised here. They fire even when the checked state did not change.
      RaisePropertyChanged("ProcessDate_IsChecked")
      RaisePropertyChanged("ProcessDate_Visible")
      ' Recorded under the checkbox's own name with the earlier checked state, in addition to the
      ' ProcessDate record the setter has already made.
      PropertyModified(Of Boolean)(NameOf(ProcessDate_IsChecked), OriginalValue, True)
    End Set
  End Property
  Public ReadOnly Property ProcessDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ProcessDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VerticalView Then
            ' In vertical view the field stays hidden while no process date is set.
            If ProcessDate.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ProcessDate_ToolTip() As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip(NameOf(ProcessDate))
      If ToolTipText = "" Then
        ToolTipText = "Enter " & NameOf(ProcessDate)
      End If
      Return ToolTipText
    End Get
  End Property
#End Region
#Region "DB Line: Amount"
  Public ReadOnly Property Amount_Formatted() As String
    Get
      Dim Formatted_Format As String = ""
      If UserGetFormattedValue(NameOf(Amount), Formatted_Format) = False Then
        ' String.Format without a provider uses the current culture, not the UI culture used for
        ' the dates. For example, 12.5 under en-US gives "$12.50".
        Formatted_Format = String.Format("{0:c}", Amount)
      End If
      Return Formatted_Format
    End Get
  End Property
  <VSEditor("tblCardScheduleLine", "Amount")>
  Public Property Amount() As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        ' Design sample amount.
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Amount
        ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
          Return LKCardScheduleLineViewModel.GetValue(Of Decimal)("Amount")
        Else
          ' Nothing converts to 0D here, which Amount_Visible then treats as an absent amount.
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Decimal)
      Dim OriginalValue As Decimal = Me.ItemModel.Amount
      If ChangePropertyValue(Of Decimal)(Me.ItemModel.Amount, value, NameOf(Amount)) Then
        RaisePropertyChanged("Amount")
        RaisePropertyChanged("Amount_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Decimal)(NameOf(Amount), OriginalValue, True)
    End Set
  End Property
  Public ReadOnly Property Amount_Label() As String
    Get
      Dim LabelDesc As String = ""
      If Not UserGetLabelDsc(NameOf(Amount), LabelDesc) Then
        LabelDesc = EnsembleViewModel.GetTextString(NameOf(Amount), "Amount")
      End If
      Return LabelDesc
    End Get
  End Property
  Public ReadOnly Property Amount_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Amount))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VerticalView Then
            ' A zero amount hides the field in vertical view; this includes the default 0 when
            ' neither source exists.
            If Amount = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Amount_ToolTip() As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip(NameOf(Amount))
      If ToolTipText = "" Then
        ToolTipText = "Enter " & NameOf(Amount)
      End If
      Return ToolTipText
    End Get
  End Property
#End Region
#Region "DB Line: Status"
  Public ReadOnly Property Status_Formatted() As String
    Get
      Dim Formatted_Format As String = ""
      If UserGetFormattedValue(NameOf(Status), Formatted_Format) = False Then
        If Status Is Nothing Then
          Formatted_Format = ""
        Else
          ' Status holds a one-letter code (MaxLength 1 on the editor attribute), mapped here to a
          ' readable word. For example, "F" shows as "Failed", and any letter not listed shows as
          ' "".
          Select Case Status
            Case "E"
              Formatted_Format = "Card Expired"
            Case "F"
              Formatted_Format = "Failed"
            Case "P"
              Formatted_Format = "Pending"
            Case "Q"
              Formatted_Format = "Queried"
            Case "S"
              Formatted_Format = "Successful"
            Case "X"
              Formatted_Format = "Error In Process"
            Case Else
              Formatted_Format = ""
          End Select
        End If
      End If
      Return Formatted_Format
    End Get
  End Property
  <VSEditor("tblCardScheduleLine", "Status", MaxLength:=1)>
  Public Property Status() As String
    Get
      If Bootstrapper.isDesignMode Then
        ' Design sample code "E", which Status_Formatted turns into "Card Expired".
        Return "E"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Status
        ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
          Return LKCardScheduleLineViewModel.GetValue(Of String)("Status")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' Assigning Nothing is ignored entirely: the stored code, the notices and all modified flags
      ' stay as they were. An empty string passes this test and goes through the full write
      ' sequence.
      If value IsNot Nothing Then
        Dim OriginalValue As String = Me.ItemModel.Status
        If ChangePropertyValue(Of String)(Me.ItemModel.Status, value, NameOf(Status)) Then
          RaisePropertyChanged("Status")
          ' Status_Formatted depends on the code, so both notices are raised together.
          RaisePropertyChanged("Status_Formatted")
        End If
        Me.ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)(NameOf(Status), OriginalValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Status_Label() As String
    Get
      Dim LabelDesc As String = ""
      If Not UserGetLabelDsc(NameOf(Status), LabelDesc) Then
        LabelDesc = EnsembleViewModel.GetTextString(NameOf(Status), "Status")
      End If
      Return LabelDesc
    End Get
  End Property
  Public ReadOnly Property Status_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Status))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VerticalView Then
            ' Because = "" is also true for Nothing, both an empty and a missing status hide the
            ' field in vertical view.
            If Status = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Status_ToolTip() As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip(NameOf(Status))
      If ToolTipText = "" Then
        ToolTipText = "Enter " & NameOf(Status)
      End If
      Return ToolTipText
    End Get
  End Property
#End Region
#Region "DB Line: Notes"
  ''' <summary>
  ''' Free-text notes; MaxLength 255 is declared on the editor attribute.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "Notes", MaxLength:=255)>
  Public Property Notes() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Notes Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Notes
        ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
          Return LKCardScheduleLineViewModel.GetValue(Of String)("Notes")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' As with Status, assigning Nothing leaves the notes and the modified flags untouched;
      ' assign "" to clear the text.
      If value IsNot Nothing Then
        Dim OriginalValue As String = Me.ItemModel.Notes
        If ChangePropertyValue(Of String)(Me.ItemModel.Notes, value, NameOf(Notes)) Then
          RaisePropertyChanged("Notes")
        End If
        Me.ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)(NameOf(Notes), OriginalValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Notes_Label() As String
    Get
      Dim LabelDesc As String = ""
      If Not UserGetLabelDsc(NameOf(Notes), LabelDesc) Then
        LabelDesc = EnsembleViewModel.GetTextString(NameOf(Notes), "Notes")
      End If
      Return LabelDesc
    End Get
  End Property
  Public ReadOnly Property Notes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Notes))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VerticalView Then
            ' In vertical view, empty or missing notes hide the field; other view modes always
            ' show it.
            If Notes = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Notes_ToolTip() As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip(NameOf(Notes))
      If ToolTipText = "" Then
        ToolTipText = "Enter " & NameOf(Notes)
      End If
      Return ToolTipText
    End Get
  End Property
#End Region
#Region "DB Line: Attempts"
  ''' <summary>
  ''' Count stored as a Byte, so values run from 0 to 255. This column has label and visibility
  ''' companions but no tooltip.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "Attempts")>
  Public Property Attempts() As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Attempts
        ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
          Return LKCardScheduleLineViewModel.GetValue(Of Byte)("Attempts")
        Else
          ' Nothing converts to 0 when neither source is available.
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Byte)
      Dim OriginalValue As Byte = Me.ItemModel.Attempts
      If ChangePropertyValue(Of Byte)(Me.ItemModel.Attempts, value, NameOf(Attempts)) Then
        RaisePropertyChanged("Attempts")
      End If
      Me.ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Byte)(NameOf(Attempts), OriginalValue, True)
    End Set
  End Property
  Public ReadOnly Property Attempts_Label() As String
    Get
      Dim LabelDesc As String = ""
      If Not UserGetLabelDsc(NameOf(Attempts), LabelDesc) Then
        LabelDesc = EnsembleViewModel.GetTextString(NameOf(Attempts), "Attempts")
      End If
      Return LabelDesc
    End Get
  End Property
  Public ReadOnly Property Attempts_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Attempts))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VerticalView Then
            ' Unlike Amount, Auto shows the count in every view mode, even when it is 0.
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
#End Region

    ''' <summary>
    ''' Reads the line's model when only its lookup row is held, so that it can be changed; a
    ''' line already loaded is left as it is.
    ''' </summary>
    Public Async Function EnsureItemLoaded() As Task(Of ServerReplyContext)
        ' An already loaded line returns a newly constructed ServerReplyContext instead of
        ' Nothing, so callers can handle the reply the same way on both paths. Only a line without
        ' a model goes to the server through GetItem.
        If ItemModelBase IsNot Nothing Then Return New ServerReplyContext
        Return Await GetItem()
    End Function

End Class
