' Exposes columns of an exam-session applicant record to a bound view, each as a value property
' plus companion _Label, _Visible, _ToolTip and, for some, _Formatted and _IsChecked properties.
' Every value getter returns a placeholder in design mode, otherwise reads ItemModel, falls back
' to LKExamSessionApplicantViewModel.GetValue keyed by the property name, and else returns Nothing
' or False. Every setter writes into ItemModel through ChangePropertyValue, raises change
' notifications only when that call reports a change, then flags the item, the parent collection
' when attached, and this view model as modified before reporting the old value to
' PropertyModified. Companion properties ask a user hook first (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and use built-in defaults
' only when the hook supplies nothing. Setters dereference ItemModel directly, so they assume it
' is set.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ExamSessionApplicantViewModel
   Inherits PupilActivityViewModel

   ''' <summary>
   ''' The attribute ties this property to the LeaveReasonInfo column of tblExamSessionApplicant
   ''' with an editor limit of 255 characters.
   ''' </summary>
   <VSEditor("tblExamSessionApplicant", "LeaveReasonInfo", MaxLength:=255)>
   Public Property LeaveReasonInfo As String
      Get
         ' In the designer there is no record, so a fixed text stands in to keep bound controls
         ' showing something.
         If Bootstrapper.isDesignMode Then
            Return "(LeaveReasonInfo Value)"
         End If


         ' ItemModel wins when present; otherwise the value comes from
         ' LKExamSessionApplicantViewModel by property name, and with neither source the result is
         ' Nothing.
         If Not ItemModel Is Nothing Then
            Return ItemModel.LeaveReasonInfo
         ElseIf Not LKExamSessionApplicantViewModel Is Nothing Then
            Return LKExamSessionApplicantViewModel.GetValue(Of String)(NameOf(LeaveReasonInfo))
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' A Nothing assignment is ignored completely: no change, no notification and no modified
         ' flags; an empty string is still stored.
         If Not value Is Nothing Then
            ' The prior value is read before ChangePropertyValue runs so that PropertyModified can
            ' be given what the field held before the assignment.
            Dim oldValue = ItemModel.LeaveReasonInfo
            ' PropertyChanged is raised only when ChangePropertyValue returns True, so
            ' re-assigning an equal value does not refresh bindings.
            If ChangePropertyValue(Of String)(ItemModel.LeaveReasonInfo, value, NameOf(LeaveReasonInfo)) Then
               RaisePropertyChanged(NameOf(LeaveReasonInfo))
            End If
            ' The modified marking runs whatever ChangePropertyValue returned, so assigning the
            ' current value again still flags the record as changed.
            ItemModel.MarkAsModified()
            ' The parent collection is only flagged while this view model is Attached to it.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(LeaveReasonInfo), oldValue, True)
         End If
      End Set
   End Property
   ''' <summary>
   ''' A label supplied by UserGetLabelDsc is used as is; when the hook returns False the text comes
   ''' from GetTextString keyed by the property name, with "Leave Reason Info" as its fallback.
   ''' </summary>
   Public ReadOnly Property LeaveReasonInfo_Label As String
      Get
         Dim rVal As String = ""

         If Not UserGetLabelDsc(NameOf(LeaveReasonInfo), rVal) Then
            rVal = GetTextString(NameOf(LeaveReasonInfo), "Leave Reason Info")
         End If
         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' ForceFalse and ForceTrue from the user hook override everything; UseDefault shows the field
   ''' in editable modes and in read-only mode only when it holds text; any other enum value hides
   ''' it.
   ''' </summary>
   Public ReadOnly Property LeaveReasonInfo_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(LeaveReasonInfo))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
               If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                  ' VB string comparison treats Nothing as equal to "", so both a null and an
                  ' empty value hide the field in read-only mode.
                  If LeaveReasonInfo = "" Then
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
   ''' The built-in tooltip applies when UserDefinedToolTip yields an empty string or Nothing, since
   ''' VB compares Nothing equal to "".
   ''' </summary>
   Public ReadOnly Property LeaveReasonInfo_ToolTip As String
      Get
         Dim rVal As String = UserDefinedToolTip(NameOf(LeaveReasonInfo))

         If rVal = "" Then
            rVal = "Enter LeaveReasonInfo"
         End If

         Return rVal
      End Get
   End Property

  ''' <summary>
  ''' A user-formatted value wins; otherwise the date is rendered as dd-MMM-yy in the current UI
  ''' culture, so day 7 prints as "07", the month as its abbreviated culture name and the year as
  ''' its last two digits. A null date yields "".
  ''' </summary>
  Public ReadOnly Property FinishDate_Formatted As String
      Get
         Dim rVal As String = ""

         If Not UserGetFormattedValue(NameOf(FinishDate), rVal) Then
            If FinishDate.HasValue Then
               rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
            End If
         End If

         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' Same read and write pattern as the text properties, but as a nullable date whose null means
   ''' no date is recorded.
   ''' </summary>
   <VSEditor("tblExamSessionApplicant", NameOf(FinishDate))>
   Public Property FinishDate() As Date?
      Get
         ' Design mode returns a fixed placeholder date that VB converts from the literal text.
         If Bootstrapper.isDesignMode Then
            Return "01-Jan-2000"
         End If
         ' A null stored date is passed on as Nothing rather than a default date.
         If Not ItemModel Is Nothing Then
            If ItemModel.FinishDate.HasValue Then
               Return ItemModel.FinishDate
            Else
               Return Nothing
            End If
         ElseIf Not LKExamSessionApplicantViewModel Is Nothing Then
            Return LKExamSessionApplicantViewModel.GetValue(Of Date?)(NameOf(FinishDate))
         Else
            Return Nothing
         End If
      End Get
      Set(value As Date?)
         ' There is no null guard here: assigning Nothing clears the date and still marks
         ' everything modified.
         Dim oldValue = ItemModel.FinishDate

         ' FinishDate_Formatted derives from this value, so it is refreshed together with
         ' FinishDate whenever the value actually changes.
         If ChangePropertyValue(Of Date?)(ItemModel.FinishDate, value, NameOf(FinishDate)) Then
            RaisePropertyChanged(NameOf(FinishDate))
            RaisePropertyChanged(NameOf(FinishDate_Formatted))
         End If

         ItemModel.MarkAsModified()
         If Attached = True Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(FinishDate), oldValue, True)
      End Set
   End Property
   ''' <summary>
   ''' Label resolution matches LeaveReasonInfo_Label, with "Finish Date" as the default text.
   ''' </summary>
   Public ReadOnly Property FinishDate_Label As String
      Get
         Dim rVal As String = ""

         If Not UserGetLabelDsc(NameOf(FinishDate), rVal) Then
            rVal = GetTextString(NameOf(FinishDate), "Finish Date")
         End If
         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' The check state is just whether FinishDate has a value; it drives an optional-date check box.
   ''' </summary>
   Public Property FinishDate_IsChecked As Boolean
      Get
         Return FinishDate.HasValue
      End Get
      Set(value As Boolean)
         Dim oldValue = FinishDate.HasValue
         ' Unchecking clears the date; checking always overwrites it with today's date, even if a
         ' date was already present.
         If value = False Then
            FinishDate = Nothing
         Else
            ' Date.Now.Date uses the local clock with the time of day cut to midnight.
            FinishDate = Date.Now.Date
         End If
         RaisePropertyChanged(NameOf(FinishDate_IsChecked))
         ' Visibility in read-only mode depends on HasValue, so the _Visible binding is refreshed
         ' along with the check state.
         RaisePropertyChanged(NameOf(FinishDate_Visible))
         ' The old value reported here is the previous HasValue flag, not the previous date.
         PropertyModified(NameOf(FinishDate_IsChecked), oldValue, True)
      End Set
   End Property
   ''' <summary>
   ''' In read-only mode a null date hides the field; editable modes always show it under
   ''' UseDefault.
   ''' </summary>
   Public ReadOnly Property FinishDate_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(FinishDate))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
               If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                  If FinishDate.HasValue = False Then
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
   ''' The default tooltip is used when the hook yields an empty string or Nothing.
   ''' </summary>
   Public ReadOnly Property FinishDate_ToolTip As String
      Get
         Dim rVal As String = UserDefinedToolTip(NameOf(FinishDate))

         If rVal = "" Then
            rVal = "Enter FinishDate"
         End If

         Return rVal
      End Get
   End Property

  ''' <summary>
  ''' Same formatting rule as FinishDate_Formatted: user hook first, else dd-MMM-yy in the UI
  ''' culture, and "" for a null date.
  ''' </summary>
  Public ReadOnly Property ChangeRequestDate_Formatted As String
      Get
         Dim rVal As String = ""

         If Not UserGetFormattedValue(NameOf(ChangeRequestDate), rVal) Then
            If ChangeRequestDate.HasValue Then
               rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
            End If
         End If

         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' Nullable date stored in ItemModel.ChangeRequestDate, read with the same ItemModel, then
   ''' lookup, then Nothing order.
   ''' </summary>
   <VSEditor("tblExamSessionApplicant", NameOf(ChangeRequestDate))>
   Public Property ChangeRequestDate() As Date?
      Get
         If Bootstrapper.isDesignMode Then
            Return "01-Jan-2000"
         End If
         If Not ItemModel Is Nothing Then
            If ItemModel.ChangeRequestDate.HasValue Then
               Return ItemModel.ChangeRequestDate
            Else
               Return Nothing
            End If
         ElseIf Not LKExamSessionApplicantViewModel Is Nothing Then
            Return LKExamSessionApplicantViewModel.GetValue(Of Date?)(NameOf(ChangeRequestDate))
         Else
            Return Nothing
         End If
      End Get
      Set(value As Date?)
         ' Nothing is accepted and clears the date; the setter needs ItemModel to be set.
         Dim oldValue = ItemModel.ChangeRequestDate

         ' The formatted companion is refreshed only when the stored date actually changed.
         If ChangePropertyValue(Of Date?)(ItemModel.ChangeRequestDate, value, NameOf(ChangeRequestDate)) Then
            RaisePropertyChanged(NameOf(ChangeRequestDate))
            RaisePropertyChanged(NameOf(ChangeRequestDate_Formatted))
         End If

         ItemModel.MarkAsModified()
         If Attached = True Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(ChangeRequestDate), oldValue, True)
      End Set
   End Property
   Public ReadOnly Property ChangeRequestDate_Label As String
      Get
         Dim rVal As String = ""

         If Not UserGetLabelDsc(NameOf(ChangeRequestDate), rVal) Then
            rVal = GetTextString(NameOf(ChangeRequestDate), "Change Request Date")
         End If
         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' Checking stamps today's date at midnight and unchecking clears it; the previous HasValue flag
   ''' is what PropertyModified receives.
   ''' </summary>
   Public Property ChangeRequestDate_IsChecked As Boolean
      Get
         Return ChangeRequestDate.HasValue
      End Get
      Set(value As Boolean)
         Dim oldValue = ChangeRequestDate.HasValue
         If value = False Then
            ChangeRequestDate = Nothing
         Else
            ChangeRequestDate = Date.Now.Date
         End If
         RaisePropertyChanged(NameOf(ChangeRequestDate_IsChecked))
         RaisePropertyChanged(NameOf(ChangeRequestDate_Visible))
         PropertyModified(NameOf(ChangeRequestDate_IsChecked), oldValue, True)
      End Set
   End Property
   ''' <summary>
   ''' Under UseDefault a null date hides the field only in read-only mode.
   ''' </summary>
   Public ReadOnly Property ChangeRequestDate_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ChangeRequestDate))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
               If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                  If ChangeRequestDate.HasValue = False Then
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
   ''' The default tooltip text applies when no user tooltip is defined.
   ''' </summary>
   Public ReadOnly Property ChangeRequestDate_ToolTip As String
      Get
         Dim rVal As String = UserDefinedToolTip(NameOf(ChangeRequestDate))

         If rVal = "" Then
            rVal = "Enter ChangeRequestDate"
         End If

         Return rVal
      End Get
   End Property

   ''' <summary>
   ''' Free text column limited to 1000 characters in the editor.
   ''' </summary>
   <VSEditor("tblExamSessionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
   Public Property ChangeRequestInfo As String
      Get
         If Bootstrapper.isDesignMode Then
            Return "(ChangeRequestInfo Value)"
         End If


         If Not ItemModel Is Nothing Then
            Return ItemModel.ChangeRequestInfo
         ElseIf Not LKExamSessionApplicantViewModel Is Nothing Then
            Return LKExamSessionApplicantViewModel.GetValue(Of String)(NameOf(ChangeRequestInfo))
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' Nothing assignments are ignored, leaving the stored text and all modified flags
         ' untouched.
         If Not value Is Nothing Then
            Dim oldValue = ItemModel.ChangeRequestInfo
            If ChangePropertyValue(Of String)(ItemModel.ChangeRequestInfo, value, NameOf(ChangeRequestInfo)) Then
               RaisePropertyChanged(NameOf(ChangeRequestInfo))
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            ' The old text captured before the change is reported along with the property name.
            PropertyModified(NameOf(ChangeRequestInfo), oldValue, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ChangeRequestInfo_Label As String
      Get
         Dim rVal As String = ""

         If Not UserGetLabelDsc(NameOf(ChangeRequestInfo), rVal) Then
            rVal = GetTextString(NameOf(ChangeRequestInfo), "Change Request Info")
         End If
         Return rVal
      End Get
   End Property
   Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ChangeRequestInfo))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
               If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                  ' Nothing and "" both count as empty here, so either hides the field in
                  ' read-only mode.
                  If ChangeRequestInfo = "" Then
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
   Public ReadOnly Property ChangeRequestInfo_ToolTip As String
      Get
         Dim rVal As String = UserDefinedToolTip(NameOf(ChangeRequestInfo))

         If rVal = "" Then
            rVal = "Enter ChangeRequestInfo"
         End If

         Return rVal
      End Get
   End Property

  ''' <summary>
  ''' The dd-MMM-yy pattern prints only the date part, so the time of day held in ExamTime does not
  ''' appear in this text.
  ''' </summary>
  Public ReadOnly Property ExamTime_Formatted As String
      Get
         Dim rVal As String = ""

         If Not UserGetFormattedValue(NameOf(ExamTime), rVal) Then
            If ExamTime.HasValue Then
               rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamTime)
            End If
         End If

         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' ExamTime follows the nullable-date pattern of FinishDate, including the design-mode
   ''' placeholder.
   ''' </summary>
   <VSEditor("tblExamSessionApplicant", NameOf(ExamTime))>
   Public Property ExamTime() As Date?
      Get
         If Bootstrapper.isDesignMode Then
            Return "01-Jan-2000"
         End If
         If Not ItemModel Is Nothing Then
            If ItemModel.ExamTime.HasValue Then
               Return ItemModel.ExamTime
            Else
               Return Nothing
            End If
         ElseIf Not LKExamSessionApplicantViewModel Is Nothing Then
            Return LKExamSessionApplicantViewModel.GetValue(Of Date?)(NameOf(ExamTime))
         Else
            Return Nothing
         End If
      End Get
      Set(value As Date?)
         ' Nothing clears the value; ItemModel must be set for this setter.
         Dim oldValue = ItemModel.ExamTime

         ' Both ExamTime and ExamTime_Formatted are refreshed only on a real change.
         If ChangePropertyValue(Of Date?)(ItemModel.ExamTime, value, NameOf(ExamTime)) Then
            RaisePropertyChanged(NameOf(ExamTime))
            RaisePropertyChanged(NameOf(ExamTime_Formatted))
         End If

         ItemModel.MarkAsModified()
         If Attached = True Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(ExamTime), oldValue, True)
      End Set
   End Property
   Public ReadOnly Property ExamTime_Label As String
      Get
         Dim rVal As String = ""

         If Not UserGetLabelDsc(NameOf(ExamTime), rVal) Then
            rVal = GetTextString(NameOf(ExamTime), "Exam Time")
         End If
         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' Checking sets today's date at midnight, so any time of day previously held is replaced.
   ''' </summary>
   Public Property ExamTime_IsChecked As Boolean
      Get
         Return ExamTime.HasValue
      End Get
      Set(value As Boolean)
         Dim oldValue = ExamTime.HasValue
         If value = False Then
            ExamTime = Nothing
         Else
            ExamTime = Date.Now.Date
         End If
         RaisePropertyChanged(NameOf(ExamTime_IsChecked))
         RaisePropertyChanged(NameOf(ExamTime_Visible))
         PropertyModified(NameOf(ExamTime_IsChecked), oldValue, True)
      End Set
   End Property
   ''' <summary>
   ''' A null ExamTime hides the field in read-only mode under UseDefault.
   ''' </summary>
   Public ReadOnly Property ExamTime_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ExamTime))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
               If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                  If ExamTime.HasValue = False Then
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
   Public ReadOnly Property ExamTime_ToolTip As String
      Get
         Dim rVal As String = UserDefinedToolTip(NameOf(ExamTime))

         If rVal = "" Then
            rVal = "Enter ExamTime"
         End If

         Return rVal
      End Get
   End Property

   ''' <summary>
   ''' Nullable Guid referencing an exam centre; null means no centre is chosen.
   ''' </summary>
   <VSEditor("tblExamSessionApplicant", NameOf(ExamCentre))>
   Public Property ExamCentre() As Guid?
      Get
         If Bootstrapper.isDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If
         ' A stored null stays Nothing; without ItemModel the value comes from the lookup view
         ' model by name.
         If Not ItemModel Is Nothing Then
            If ItemModel.ExamCentre.HasValue Then
               Return ItemModel.ExamCentre
            Else
               Return Nothing
            End If
         ElseIf Not LKExamSessionApplicantViewModel Is Nothing Then
            Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)(NameOf(ExamCentre))
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid?)

         ' Nothing is written through like any other value, clearing the centre.
         Dim oldValue = ItemModel.ExamCentre

         If ChangePropertyValue(Of Guid?)(ItemModel.ExamCentre, value, NameOf(ExamCentre)) Then
            RaisePropertyChanged(NameOf(ExamCentre))
         End If

         ItemModel.MarkAsModified()
         If Attached = True Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(ExamCentre), oldValue, True)
      End Set
   End Property
   ''' <summary>
   ''' Label resolution as elsewhere, with "Exam Centre" as the default text.
   ''' </summary>
   Public ReadOnly Property ExamCentre_Label As String
      Get
         Dim rVal As String = ""

         If Not UserGetLabelDsc(NameOf(ExamCentre), rVal) Then
            rVal = GetTextString(NameOf(ExamCentre), "Exam Centre")
         End If
         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' The check state mirrors whether ExamCentre has a value. Checking does not write ExamCentre
   ''' directly but selects a centre through ExamCentre_ExamBoardCentreLK.
   ''' </summary>
   Public Property ExamCentre_IsChecked As Boolean
      Get
         Return ExamCentre.HasValue
      End Get
      Set(value As Boolean)
         Dim oldValue = ExamCentre.HasValue
         If value = False Then
            ExamCentre = Nothing
         Else
            ' With no entries in AvailableExamBoardCentreLK the user gets a message and no centre
            ' is selected, so the getter still reports False.
            If AvailableExamBoardCentreLK.Count = 0 Then
               DisplayMessage("Select " & ExamCentre_Label, "No 'Exam Board Centres' found. Please close this form and define at least one 'Exam Board Centre' in order to select this option")
            Else
               ' The first available entry, index 0, becomes the selection.
               ExamCentre_ExamBoardCentreLK = AvailableExamBoardCentreLK.Item(0)
               RaisePropertyChanged(NameOf(ExamCentre_ExamBoardCentreLK))
            End If
         End If
         ' These notifications fire even when nothing was selected, so a bound check box re-reads
         ' the getter and returns to unchecked.
         RaisePropertyChanged(NameOf(ExamCentre_IsChecked))
         RaisePropertyChanged(NameOf(ExamCentre_Visible))
         PropertyModified(NameOf(ExamCentre_IsChecked), oldValue, True)
      End Set
   End Property
   ''' <summary>
   ''' Under UseDefault a missing centre hides the field only in read-only mode.
   ''' </summary>
   Public ReadOnly Property ExamCentre_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ExamCentre))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
               If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                  If ExamCentre.HasValue = False Then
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
   ''' Falls back to the default text when the user hook returns nothing usable.
   ''' </summary>
   Public ReadOnly Property ExamCentre_ToolTip As String
      Get
         Dim rVal As String = UserDefinedToolTip(NameOf(ExamCentre))

         If rVal = "" Then
            rVal = "Enter ExamCentre"
         End If

         Return rVal
      End Get
   End Property

   ''' <summary>
   ''' Unavailable dates are kept as one free text value of at most 256 characters, not as parsed
   ''' dates.
   ''' </summary>
   <VSEditor("tblExamSessionApplicant", "UnavailableDates", MaxLength:=256)>
   Public Property UnavailableDates As String
      Get
         If Bootstrapper.isDesignMode Then
            Return "(UnavailableDates Value)"
         End If


         If Not ItemModel Is Nothing Then
            Return ItemModel.UnavailableDates
         ElseIf Not LKExamSessionApplicantViewModel Is Nothing Then
            Return LKExamSessionApplicantViewModel.GetValue(Of String)(NameOf(UnavailableDates))
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' Nothing is ignored; an empty string is stored and marks the record modified.
         If Not value Is Nothing Then
            Dim oldValue = ItemModel.UnavailableDates
            If ChangePropertyValue(Of String)(ItemModel.UnavailableDates, value, NameOf(UnavailableDates)) Then
               RaisePropertyChanged(NameOf(UnavailableDates))
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(UnavailableDates), oldValue, True)
         End If
      End Set
   End Property
   Public ReadOnly Property UnavailableDates_Label As String
      Get
         Dim rVal As String = ""

         If Not UserGetLabelDsc(NameOf(UnavailableDates), rVal) Then
            rVal = GetTextString(NameOf(UnavailableDates), "Unavailable Dates")
         End If
         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' Nothing and "" both hide the field in read-only mode, as VB treats them alike.
   ''' </summary>
   Public ReadOnly Property UnavailableDates_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(UnavailableDates))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
               If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                  If UnavailableDates = "" Then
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
   ''' The built-in tooltip is used unless UserDefinedToolTip supplies text.
   ''' </summary>
   Public ReadOnly Property UnavailableDates_ToolTip As String
      Get
         Dim rVal As String = UserDefinedToolTip(NameOf(UnavailableDates))

         If rVal = "" Then
            rVal = "Enter UnavailableDates"
         End If

         Return rVal
      End Get
   End Property

   ''' <summary>
   ''' Boolean column; with no ItemModel and no lookup view model the getter returns False.
   ''' </summary>
   <VSEditor("tblExamSessionApplicant", "TeacherGivenPermission")>
   Public Property TeacherGivenPermission As Boolean
      Get
         If Bootstrapper.isDesignMode Then
            Return False
         End If


         If Not ItemModel Is Nothing Then
            Return ItemModel.TeacherGivenPermission
         ElseIf Not LKExamSessionApplicantViewModel Is Nothing Then
            Return LKExamSessionApplicantViewModel.GetValue(Of Boolean)(NameOf(TeacherGivenPermission))
         Else
            Return False
         End If
      End Get
      Set(value As Boolean)
         ' Booleans have no null case, so every assignment goes through ChangePropertyValue and
         ' the modified marking.
         Dim oldValue = ItemModel.TeacherGivenPermission
         If ChangePropertyValue(Of Boolean)(ItemModel.TeacherGivenPermission, value, NameOf(TeacherGivenPermission)) Then
            RaisePropertyChanged(NameOf(TeacherGivenPermission))
         End If
         ItemModel.MarkAsModified()
         If Attached = True Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(TeacherGivenPermission), oldValue, True)
      End Set
   End Property
   ''' <summary>
   ''' Label defaults to "Teacher Given Permission" when the user hook gives none.
   ''' </summary>
   Public ReadOnly Property TeacherGivenPermission_Label As String
      Get
         Dim rVal As String = ""

         If Not UserGetLabelDsc(NameOf(TeacherGivenPermission), rVal) Then
            rVal = GetTextString(NameOf(TeacherGivenPermission), "Teacher Given Permission")
         End If
         Return rVal
      End Get
   End Property
   ''' <summary>
   ''' Under UseDefault both branches return True, so the field shows in every view mode unless the
   ''' user hook forces it hidden or returns an unlisted value.
   ''' </summary>
   Public ReadOnly Property TeacherGivenPermission_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(TeacherGivenPermission))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
               If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                  Return True
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property
   ''' <summary>
   ''' Default tooltip applies when no user tooltip is defined.
   ''' </summary>
   Public ReadOnly Property TeacherGivenPermission_ToolTip As String
      Get
         Dim rVal As String = UserDefinedToolTip(NameOf(TeacherGivenPermission))

         If rVal = "" Then
            rVal = "Enter TeacherGivenPermission"
         End If

         Return rVal
      End Get
   End Property

   ''' <summary>
   ''' Boolean column read with the same ItemModel, then lookup, then False order as
   ''' TeacherGivenPermission.
   ''' </summary>
   <VSEditor("tblExamSessionApplicant", "PrerequisiteResult")>
   Public Property PrerequisiteResult As Boolean
      Get
         If Bootstrapper.isDesignMode Then
            Return False
         End If


         If Not ItemModel Is Nothing Then
            Return ItemModel.PrerequisiteResult
         ElseIf Not LKExamSessionApplicantViewModel Is Nothing Then
            Return LKExamSessionApplicantViewModel.GetValue(Of Boolean)(NameOf(PrerequisiteResult))
         Else
            Return False
         End If
      End Get
      Set(value As Boolean)
         ' The previous flag is captured first so PropertyModified gets it even after the record
         ' is marked modified.
         Dim oldValue = ItemModel.PrerequisiteResult
         If ChangePropertyValue(Of Boolean)(ItemModel.PrerequisiteResult, value, NameOf(PrerequisiteResult)) Then
            RaisePropertyChanged(NameOf(PrerequisiteResult))
         End If
         ItemModel.MarkAsModified()
         If Attached = True Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(PrerequisiteResult), oldValue, True)
      End Set
   End Property
   ''' <summary>
   ''' Label defaults to "Prerequisite Result" when UserGetLabelDsc returns False.
   ''' </summary>
   Public ReadOnly Property PrerequisiteResult_Label As String
      Get
         Dim rVal As String = ""

         If Not UserGetLabelDsc(NameOf(PrerequisiteResult), rVal) Then
            rVal = GetTextString(NameOf(PrerequisiteResult), "Prerequisite Result")
         End If
         Return rVal
      End Get
   End Property

End Class
