' Exposes, on a tuition billing row, read-only views of the activity rate and debtor records that
' the row's ActivityRate and Debtor keys point to, plus caption, visibility and display-formatting
' companions for each exposed column. ActivityRate_ActivityRateLK and Debtor_DebtorLK turn a key
' into a cached lookup object, and every column property here reads through one of them with a
' null-conditional access, so a missing lookup yields Nothing. Captions and formatted values first
' ask a user-code hook and fall back to built-in text only when the hook declines. Visibility
' combines a user-code setting with the current view mode. Setting either lookup property writes
' its ID back to the key and flags the row, or its parent collection, as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class TuitionBillingViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Attachable Objects "

#Region " Attachable Object LKs "


#Region " ActivityRate "

#Region " ActivityRate_ActivityRateLK LK "

  ''' <summary>
  ''' Resolves the activity rate lookup for this row from one of three sources, in order: the owning
  ''' record card itself, the parent collection's shared lookup list, or the row's own list when it
  ''' has no parent collection. The result is cached in m_ActivityRate_ActivityRateLK and reused
  ''' until its ID no longer matches ActivityRate.
  ''' </summary>
  Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Get
      ' The type check is an exact match, so a card of a type derived from ActivityRateViewModel
      ' does not take this path. On this path the card's lookup is returned directly and the cache
      ' is left untouched.
      If (ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
          ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(ActivityRateViewModel)) Then

        Return DirectCast(ParentCollection.ParentRecordCardViewModel, ActivityRateViewModel).LKActivityRateViewModel
      Else
        ' With no lookup list to search, the getter returns Nothing without clearing the cache. A
        ' later read with a list present will then re-check the cached entry.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ActivityRateLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso Me.ActivityRateLK Is Nothing Then
          Return Nothing
        End If

        ' The cache is rebuilt when it is empty or stale. Example: the cache holds ID 4 and
        ' ActivityRate is now 7, so the cache is cleared and the list is scanned for 7. If no item
        ' has ID 7, the cache stays Nothing and Nothing is returned.
        If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
          m_ActivityRate_ActivityRateLK = Nothing
          ' A row inside a collection searches the collection's shared list. A standalone row
          ' searches its own ActivityRateLK list.
          If ParentCollection IsNot Nothing Then
            ' This is a linear scan that keeps the first match, so if the list holds duplicate
            ' IDs, the earliest one wins.
            For Each LKItem In ParentCollection.ActivityRateLK
              If LKItem.ID = ActivityRate Then
                m_ActivityRate_ActivityRateLK = LKItem
                Exit For
              End If
            Next
          Else
            For Each LKItem In Me.ActivityRateLK
              If LKItem.ID = ActivityRate Then
                m_ActivityRate_ActivityRateLK = LKItem
                Exit For
              End If
            Next
          End If

        End If
      End If

      Return m_ActivityRate_ActivityRateLK
    End Get


    Set(value As LKActivityRateViewModel)

      ' Assigning Nothing only clears the cache and leaves ActivityRate unchanged. The next read
      ' therefore looks the same key up again.
      m_ActivityRate_ActivityRateLK = value

      If m_ActivityRate_ActivityRateLK IsNot Nothing Then
        ' The row is dirtied only when the ID actually changes, so re-assigning the lookup already
        ' selected does not mark anything modified.
        If ActivityRate <> m_ActivityRate_ActivityRateLK.ID Then
          ActivityRate = m_ActivityRate_ActivityRateLK.ID

          ' An attached row reports its change through its parent collection. A detached row flags
          ' itself.
          If Me.Attached Then
            ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If
      End If
    End Set
  End Property

#Region " ActivityRate.ModifyFields "

  Public ReadOnly Property ActivityRate_DisplayName() As String
    Get
      ' In design mode every property returns a fixed placeholder, so the designer can render the
      ' layout without a loaded lookup.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Return ActivityRate_ActivityRateLK?.DisplayName
    End Get
  End Property

  <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=50)>
  Public ReadOnly Property ActivityRate_ActivityRateDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ActivityRateDsc Value)"
      Return ActivityRate_ActivityRateLK?.ActivityRateDsc
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateDsc_Label() As String
    Get
      Dim Output As String = ""
      ' UserGetLabelDsc fills Output by reference and returns True when user code supplies the
      ' caption. Only otherwise is the text fetched by the bare column key, with an English
      ' default.
      If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", Output) Then
        Output = EnsembleViewModel.GetTextString("ActivityRateDsc", "Activity Rate")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible() As Boolean
    Get
      ' UserCodeCheckVisibility gives the setting for this column. Invisible and Visible are
      ' final. BlankInvisbleView hides the field only in View mode, and only when the value is
      ' blank. In other modes the field always shows.
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic, comparing Nothing with "" is True, so a missing lookup hides the
            ' field here just as an empty description does.
            If ActivityRate_ActivityRateDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        ' Any setting other than the three handled ones hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
  Public ReadOnly Property ActivityRate_ActivityRateType() As String
    Get
      ' The design-mode code is one the formatted property maps, so the designer previews a
      ' non-blank caption.
      If Bootstrapper.isDesignMode Then Return "C"
      Return ActivityRate_ActivityRateLK?.ActivityRateType
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateType_Formatted() As String
    Get
      Dim Output As String = ""
      ' UserGetFormattedValue lets user code supply the display text. When it returns True, Output
      ' is used as is and the built-in mapping is skipped.
      If Not UserGetFormattedValue("ActivityRate_ActivityRateType", Output) Then
        If ActivityRate_ActivityRateType Is Nothing Then
          Output = ""
        Else
          ' The one-letter type code is mapped to a caption. For example, "G" gives "Group
          ' Membership".
          Select Case ActivityRate_ActivityRateType
            Case "C" : Output = "School Charge for Time"
            Case "D" : Output = "Charge to Payer"
            Case "G" : Output = "Group Membership"
            Case "H" : Output = "Instrument Hire"
            Case "P" : Output = "Schoole Charge per Pupil"
            ' An unrecognised code displays as blank rather than as the raw letter.
            Case Else : Output = ""
          End Select
        End If
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateType_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("ActivityRate_ActivityRateType", Output) Then
        Output = EnsembleViewModel.GetTextString("ActivityRateType", "Activity Rate Type")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A type code that is Nothing or empty hides the field in View mode.
            If ActivityRate_ActivityRateType = "" Then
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

  <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis() As String
    Get
      ' The design-mode placeholder "H" is a code the formatted property recognises.
      If Bootstrapper.isDesignMode Then Return "H"
      Return ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted() As String
    Get
      Dim Output As String = ""
      If Not UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", Output) Then
        If ActivityRate_ActivityRateChargeBasis Is Nothing Then
          Output = ""
        Else
          ' The charge basis code is mapped to display text. For example, "S" gives "Session
          ' Rate", and any other letter gives blank.
          Select Case ActivityRate_ActivityRateChargeBasis
            Case "H" : Output = "Hourly Rate"
            Case "P" : Output = "ProvisionRate"
            Case "S" : Output = "Session Rate"
            Case Else : Output = ""
          End Select
        End If
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label() As String
    Get
      Dim Output As String = ""
      ' The caption key is the bare column name, so any entity with a column of the same name
      ' shares this caption.
      If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", Output) Then
        Output = EnsembleViewModel.GetTextString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a blank or missing charge basis hides the field.
            If ActivityRate_ActivityRateChargeBasis = "" Then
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

  <VSEditor("tblActivityRate", "Archive")>
  Public ReadOnly Property ActivityRate_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' The value comes straight from the cached lookup, with no formatted companion, because it
      ' is a flag.
      Return ActivityRate_ActivityRateLK?.Archive
    End Get
  End Property

  Public ReadOnly Property ActivityRate_Archive_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("ActivityRate_Archive", Output) Then
        Output = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property ActivityRate_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        ' Both view-mode branches return True, so for this flag the BlankInvisbleView setting
        ' behaves like Visible.
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region

#End Region

#End Region

#Region " Debtor "

#Region " Debtor_DebtorLK LK "

  ''' <summary>
  ''' Unlike the activity rate lookup, this getter never searches a list itself. When the cached
  ''' debtor is missing or stale, it starts EnsureDebtor_DebtorLKLoaded on a thread-pool task and
  ''' returns immediately.
  ''' </summary>
  Public Property Debtor_DebtorLK As LKDebtorViewModel
    Get
      ' A Debtor key equal to its type's default value (Nothing) skips loading entirely. Whatever
      ' is cached is then returned.
      If Debtor <> Nothing Then
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
          ' The task is not awaited. The getter returns the field as it stands, which can be
          ' Nothing or still hold the previous debtor, and every read made while the cached ID
          ' differs from Debtor starts another task.
          Task.Run(Function() EnsureDebtor_DebtorLKLoaded())
        End If
      End If

      Return m_Debtor_DebtorLK
    End Get
    Set(value As LKDebtorViewModel)
      ' Assigning Nothing clears the cache only. On the next read, a non-default Debtor key starts
      ' a background load again.
      m_Debtor_DebtorLK = value

      If m_Debtor_DebtorLK IsNot Nothing Then
        ' As with the activity rate lookup, only a real ID change updates Debtor and marks the
        ' row, or its attached collection, as modified.
        If Debtor <> m_Debtor_DebtorLK.ID Then
          Debtor = m_Debtor_DebtorLK.ID

          If Me.Attached Then
            ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If

      End If
    End Set
  End Property

#Region " Debtor.ModifyFields "

  Public ReadOnly Property Debtor_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Return Debtor_DebtorLK?.DisplayName
    End Get
  End Property

  <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property Debtor_AccountNo() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AccountNo Value)"
      ' This reads the currently cached debtor. Until a background load finishes, it may be
      ' Nothing or belong to the previous key.
      Return Debtor_DebtorLK?.AccountNo
    End Get
  End Property

  Public ReadOnly Property Debtor_AccountNo_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_AccountNo", Output) Then
        Output = EnsembleViewModel.GetTextString("AccountNo", "Account No")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_AccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing debtor or an empty account number hides this field in View mode.
            If Debtor_AccountNo = "" Then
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

  <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
  Public ReadOnly Property Debtor_DebtorStatus() As String
    Get
      ' The design-mode status is one the formatted property maps, so the preview shows text.
      If Bootstrapper.isDesignMode Then Return "C"
      Return Debtor_DebtorLK?.DebtorStatus
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String
    Get
      Dim Output As String = ""
      If Not UserGetFormattedValue("Debtor_DebtorStatus", Output) Then
        If Debtor_DebtorStatus Is Nothing Then
          Output = ""
        Else
          ' The status letter is translated for display. For example, "H" gives "Held" and "N"
          ' gives "Normal", while unknown letters give blank.
          Select Case Debtor_DebtorStatus
            Case "C" : Output = "Closed"
            Case "H" : Output = "Held"
            Case "N" : Output = "Normal"
            Case Else : Output = ""
          End Select
        End If
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DebtorStatus", Output) Then
        Output = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A status that is Nothing or empty hides the field in View mode.
            If Debtor_DebtorStatus = "" Then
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

  <VSEditor("tblDebtor", "DebtAllowance")>
  Public ReadOnly Property Debtor_DebtAllowance() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' The flag is read from the cached debtor lookup. It has no formatted companion.
      Return Debtor_DebtorLK?.DebtAllowance
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowance_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowance", Output) Then
        Output = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowance_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DebtAllowance")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        ' Both branches return True, so this flag is never hidden for being blank.
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDebtor", "DebtAllowanceDate")>
  Public ReadOnly Property Debtor_DebtAllowanceDate() As DateTime?
    Get
      ' The design-mode placeholder date gives the formatted property something to render.
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
      Return Debtor_DebtorLK?.DebtAllowanceDate
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted() As String
    Get
      Dim Output As String = ""
      If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", Output) Then
        ' When there is no date, the formatted text stays empty, because Output starts as "".
        If Debtor_DebtAllowanceDate.HasValue Then
          ' The date is formatted with the UI culture as a two-digit day, an abbreviated month
          ' name and a two-digit year, joined by hyphens.
          Output = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
        End If
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", Output) Then
        Output = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For this nullable date, View mode hides the field only when the value is Nothing.
            If Debtor_DebtAllowanceDate Is Nothing Then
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

  <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
  Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DebtAllowanceNotes Value)"
      ' The notes allow up to 4000 characters per the editor attribute. The value is passed
      ' through unformatted.
      Return Debtor_DebtorLK?.DebtAllowanceNotes
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", Output) Then
        Output = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Empty or missing notes hide the field in View mode.
            If Debtor_DebtAllowanceNotes = "" Then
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

  <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
  Public ReadOnly Property Debtor_DDSortCode() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DDSortCode Value)"
      ' The sort code is returned exactly as stored on the debtor, with no formatting applied.
      Return Debtor_DebtorLK?.DDSortCode
    End Get
  End Property

  Public ReadOnly Property Debtor_DDSortCode_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DDSortCode", Output) Then
        Output = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DDSortCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank or missing sort code hides the field in View mode.
            If Debtor_DDSortCode = "" Then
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

  <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
  Public ReadOnly Property Debtor_DDAccountNo() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DDAccountNo Value)"
      ' The account number is returned exactly as stored, with no masking or formatting.
      Return Debtor_DebtorLK?.DDAccountNo
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountNo_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DDAccountNo", Output) Then
        Output = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank or missing account number hides the field in View mode.
            If Debtor_DDAccountNo = "" Then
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

  <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
  Public ReadOnly Property Debtor_DDAccountName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DDAccountName Value)"
      ' The account name is read from the cached debtor lookup, so it may be blank until a
      ' background load completes.
      Return Debtor_DebtorLK?.DDAccountName
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountName_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DDAccountName", Output) Then
        Output = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank or missing account name hides the field in View mode.
            If Debtor_DDAccountName = "" Then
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

  <VSEditor("tblDebtor", "DDAmount")>
  Public ReadOnly Property Debtor_DDAmount() As Decimal
    Get
      If Bootstrapper.isDesignMode Then Return 1
      ' The value is read from the cached debtor lookup. The design-mode placeholder is 1, so a
      ' formatted preview is non-zero.
      Return Debtor_DebtorLK?.DDAmount
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAmount_Formatted() As String
    Get
      Dim Output As String = ""
      If Not UserGetFormattedValue("Debtor_DDAmount", Output) Then
        ' The {0:c} format uses the thread's current culture for the currency symbol and
        ' separators, because no provider is passed. The date properties use the UI culture
        ' instead.
        Output = String.Format("{0:c}", Debtor_DDAmount)
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAmount_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DDAmount", Output) Then
        Output = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAmount_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DDAmount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For a Decimal, Nothing means 0, so in View mode a zero amount hides the field. For
            ' example, 0.00 is hidden and 0.01 is shown.
            If Debtor_DDAmount = Nothing Then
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

  <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
  Public ReadOnly Property Debtor_DDRef() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DDRef Value)"
      ' The reference is read from the cached debtor lookup. It has no formatted companion.
      Return Debtor_DebtorLK?.DDRef
    End Get
  End Property

  Public ReadOnly Property Debtor_DDRef_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DDRef", Output) Then
        Output = EnsembleViewModel.GetTextString("DDRef", "DDRef")
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DDRef_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DDRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check_BlankInvisbleView
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank or missing reference hides the field in View mode.
            If Debtor_DDRef = "" Then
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

  <VSEditor("tblDebtor", "DDStartDate")>
  Public ReadOnly Property Debtor_DDStartDate() As DateTime?
    Get
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
      ' The start date is nullable, so a missing lookup and an unset date both come back as
      ' Nothing.
      Return Debtor_DebtorLK?.DDStartDate
    End Get
  End Property

  Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
    Get
      Dim Output As String = ""
      If Not UserGetFormattedValue("Debtor_DDStartDate", Output) Then
        ' Like the allowance date, the start date is shown in day-month-year form in the UI
        ' culture. It is blank when the date has no value.
        If Debtor_DDStartDate.HasValue Then
          Output = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
        End If
      End If
      Return Output
    End Get
  End Property

  Public ReadOnly Property Debtor_DDStartDate_Label() As String
    Get
      Dim Output As String = ""
      If Not UserGetLabelDsc("Debtor_DDStartDate", Output) Then
        ' The caption comes from user code first, then from the shared text lookup keyed by the
        ' column name.
        Output = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
      End If
      Return Output
    End Get
  End Property

#End Region

#End Region

#End Region

#End Region

#End Region

End Class
