' Exposes four foreign keys of an exam session applicant as lookup view models: InterestSource,
' AdditionalInformationForm, LeaveReason and ExamCentre. For each key, one property resolves the
' matching lookup item and caches it in an m_ field. The resolved item then feeds read-only mirror
' properties such as DisplayName, descriptions, CSS, Archive and ExamBoard, and each mirror has
' Label and Visible companions. The lookup list comes from the parent collection when there is
' one, and otherwise from the record's own list. Assigning a lookup item writes its ID back into
' the key and flags the record or its collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models.Identifiers
Imports System.CodeDom.Compiler

Partial Public Class ExamSessionApplicantViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Resolves InterestSource to its lookup item by checking, in order, the parent record card, the
  ''' list's presence, the cached item and a linear search. The other InterestSource_ properties all
  ''' read through this getter, so they only show data once this resolution succeeds.
  ''' </summary>
  Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
    Get
      With Me
        ' When the key is Nothing the result is Nothing and the cached field is left as it was, so
        ' a later non-Nothing key still goes through the cache check below.
        If .InterestSource IsNot Nothing Then
          ' The type test uses GetType() Is, so it matches only an exact InterestSourceViewModel
          ' and not a subclass. In that case the card's own lookup item is returned without
          ' comparing its ID to InterestSource and without updating the cache.
          If .ParentCollection IsNot Nothing AndAlso
            .ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
            .ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(InterestSourceViewModel) Then
            Return DirectCast(.ParentCollection.ParentRecordCardViewModel, InterestSourceViewModel).LKInterestSourceViewModel
          ' A record that sits in a collection takes its list only from that collection, so a
          ' Nothing list there gives Nothing even if the record has its own list.
          ElseIf .ParentCollection IsNot Nothing AndAlso .ParentCollection.InterestSourceLK Is Nothing Then
            Return Nothing
          ' Reaching the cache check requires a non-Nothing list from whichever source applies, so
          ' the loops below never enumerate Nothing.
          ElseIf .ParentCollection Is Nothing AndAlso .InterestSourceLK Is Nothing Then
            Return Nothing
          End If

          ' The cached item is reused while its ID still equals the key. For example, if the cache
          ' holds the item with ID A and InterestSource has since changed to B, the IDs differ, so
          ' the cache is cleared and the list is searched for B.
          If .m_InterestSource_InterestSourceLK Is Nothing OrElse
             .m_InterestSource_InterestSourceLK.ID <> .InterestSource Then
            ' Clearing the cache first means that a search finding no match leaves Nothing cached,
            ' so the next read searches the list again instead of returning a stale item.
            .m_InterestSource_InterestSourceLK = Nothing
            If .ParentCollection IsNot Nothing Then
              For Each pLK As LKInterestSourceViewModel In .ParentCollection.InterestSourceLK
                ' The first item whose ID matches is taken; any later item with the same ID is
                ' never reached.
                If pLK.ID = .InterestSource Then
                  .m_InterestSource_InterestSourceLK = pLK
                  Exit For
                End If
              Next
            Else
              For Each pLK As LKInterestSourceViewModel In .InterestSourceLK
                If pLK.ID = .InterestSource Then
                  .m_InterestSource_InterestSourceLK = pLK
                  Exit For
                End If
              Next
            End If
          End If

          ' This can still be Nothing when the key names an ID that is absent from the list.
          Return .m_InterestSource_InterestSourceLK
        End If
        Return Nothing
      End With

    End Get

    Set(Value As LKInterestSourceViewModel)
      With Me
        ' The value is cached even when it is Nothing. A Nothing value leaves InterestSource
        ' unchanged, and the next read ignores that cached Nothing and searches the list again.
        .m_InterestSource_InterestSourceLK = Value
        ' The explicit Is Nothing test makes a key that is currently Nothing take the new ID,
        ' since the inequality alone may not come out True against Nothing.
        If .m_InterestSource_InterestSourceLK IsNot Nothing AndAlso
          (.InterestSource <> .m_InterestSource_InterestSourceLK.ID OrElse .InterestSource Is Nothing) Then
          .InterestSource = .m_InterestSource_InterestSourceLK.ID
          ' An attached record reports its change through ParentCollection.Modified, so this
          ' branch relies on ParentCollection being set whenever Attached is true.
          If .Attached Then
            .ParentCollection.Modified = True
          Else
            .Modified = True
          End If
        End If
      End With
    End Set
  End Property

  ''' <summary>
  ''' The setter is empty, so a value written through binding is dropped and the text always comes
  ''' from the resolved lookup item.
  ''' </summary>
  Public Property InterestSource_DisplayName As String
    Get
      ' The design-time placeholder is returned before any lookup, so a designer never touches
      ' ParentCollection or the lookup lists.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim pLKVal As LKInterestSourceViewModel = Me.InterestSource_InterestSourceLK
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.DisplayName
    End Get
    Set(value As String)

    End Set
  End Property

  ''' <summary>
  ''' Mirrors the lookup item's description and has an empty setter. The attribute names the source
  ''' table and column for the editor, with a 100-character limit.
  ''' </summary>
  <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
  Public Property InterestSource_InterestSourceDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(InterestSourceDsc Value)"
      Dim pLKVal As LKInterestSourceViewModel = InterestSource_InterestSourceLK
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.InterestSourceDsc
    End Get
    Set(value As String)

    End Set
  End Property
  ''' <summary>
  ''' A label returned by UserGetLabelDsc for this property takes precedence. Only when that call
  ''' returns False is the text looked up by key, falling back to "Interest Source".
  ''' </summary>
  Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc(NameOf(InterestSource_InterestSourceDsc), sLabel) Then
        sLabel = GetTextString("InterestSourceDsc", "Interest Source")
      End If
      Return sLabel
    End Get
  End Property
  ''' <summary>
  ''' User code may force Hide or Show. Under UseDefault the field shows in editable modes, while in
  ''' read-only mode it is hidden when there is nothing to display.
  ''' </summary>
  Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(InterestSource_InterestSourceDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' In Visual Basic, a Nothing string compares equal to "", so an unresolved lookup also
            ' hides the field here in read-only mode.
            If InterestSource_InterestSourceDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      ' This is reached only for an enum value other than the three handled above, and it hides
      ' the field.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' An unresolved lookup reads as not archived (False) rather than Nothing.
  ''' </summary>
  <VSEditor("tblInterestSource", "Archive")>
  Public Property InterestSource_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim pLKVal As LKInterestSourceViewModel = InterestSource_InterestSourceLK
      If pLKVal Is Nothing Then Return False
      Return pLKVal.Archive
    End Get
    Set(value As Boolean)

    End Set
  End Property
  Public ReadOnly Property InterestSource_Archive_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc(NameOf(InterestSource_Archive), sLabel) Then
        sLabel = GetTextString("Archive", "Archive")
      End If
      Return sLabel
    End Get
  End Property
  Public ReadOnly Property InterestSource_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(InterestSource_Archive))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Under UseDefault both branches return True, so Archive stays visible in every view
          ' mode unless user code hides it.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Resolves AdditionalInformationForm against TortenixForm lookup items, using the same cache
  ''' field pattern as InterestSource_InterestSourceLK.
  ''' </summary>
  Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Get
      With Me
        If .AdditionalInformationForm IsNot Nothing Then
          ' Same order as InterestSource_InterestSourceLK. A TortenixFormViewModel record card
          ' supplies its own item first, then the collection's list or the record's own list is
          ' used, and a Nothing list gives Nothing.
          If .ParentCollection IsNot Nothing AndAlso
            .ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
            .ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(TortenixFormViewModel) Then
            Return DirectCast(.ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
          ElseIf .ParentCollection IsNot Nothing AndAlso .ParentCollection.TortenixFormLK Is Nothing Then
            Return Nothing
          ElseIf .ParentCollection Is Nothing AndAlso .TortenixFormLK Is Nothing Then
            Return Nothing
          End If

          ' The cache is kept only while its ID still equals AdditionalInformationForm; on a
          ' mismatch it is cleared and the list is searched, keeping the first match.
          If .m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse
             .m_AdditionalInformationForm_TortenixFormLK.ID <> .AdditionalInformationForm Then
            .m_AdditionalInformationForm_TortenixFormLK = Nothing
            If .ParentCollection IsNot Nothing Then
              For Each pLK As LKTortenixFormViewModel In .ParentCollection.TortenixFormLK
                If pLK.ID = .AdditionalInformationForm Then
                  .m_AdditionalInformationForm_TortenixFormLK = pLK
                  Exit For
                End If
              Next
            Else
              For Each pLK As LKTortenixFormViewModel In .TortenixFormLK
                If pLK.ID = .AdditionalInformationForm Then
                  .m_AdditionalInformationForm_TortenixFormLK = pLK
                  Exit For
                End If
              Next
            End If
          End If

          Return .m_AdditionalInformationForm_TortenixFormLK
        End If
        Return Nothing
      End With

    End Get

    Set(Value As LKTortenixFormViewModel)
      With Me
        ' As with the other lookup setters, the item is cached first. The key and the Modified
        ' flag change only for a non-Nothing item whose ID differs from the current key, or when
        ' the key is Nothing.
        .m_AdditionalInformationForm_TortenixFormLK = Value
        If .m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso
          (.AdditionalInformationForm <> .m_AdditionalInformationForm_TortenixFormLK.ID OrElse .AdditionalInformationForm Is Nothing) Then
          .AdditionalInformationForm = .m_AdditionalInformationForm_TortenixFormLK.ID
          If .Attached Then
            .ParentCollection.Modified = True
          Else
            .Modified = True
          End If
        End If
      End With
    End Set
  End Property

  ''' <summary>
  ''' Read-only in effect: the empty setter discards writes, and the value is Nothing when no form
  ''' item resolves.
  ''' </summary>
  Public Property AdditionalInformationForm_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim pLKVal As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.DisplayName
    End Get
    Set(value As String)

    End Set
  End Property

  ''' <summary>
  ''' Mirrors the form item's description, with a 100-character editor limit taken from the
  ''' attribute.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
  Public Property AdditionalInformationForm_TortenixFormDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(TortenixFormDsc Value)"
      Dim pLKVal As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.TortenixFormDsc
    End Get
    Set(value As String)

    End Set
  End Property
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
    Get
      Dim sLabel As String = ""
      ' A user-supplied label wins; otherwise the text is looked up under "TortenixFormDsc" with
      ' "Tortenix Form" as the default.
      If Not UserGetLabelDsc(NameOf(AdditionalInformationForm_TortenixFormDsc), sLabel) Then
        sLabel = GetTextString("TortenixFormDsc", "Tortenix Form")
      End If
      Return sLabel
    End Get
  End Property
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(AdditionalInformationForm_TortenixFormDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' In read-only mode a blank or unresolved description hides the field.
            If AdditionalInformationForm_TortenixFormDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Mirrors the form's CSS text, with an editor limit of 10000 characters. Writes are discarded by
  ''' the empty setter.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
  Public Property AdditionalInformationForm_TortenixFormCSS As String
    Get
      If Bootstrapper.isDesignMode Then Return "(TortenixFormCSS Value)"
      Dim pLKVal As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.TortenixFormCSS
    End Get
    Set(value As String)

    End Set
  End Property
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc(NameOf(AdditionalInformationForm_TortenixFormCSS), sLabel) Then
        sLabel = GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      End If
      Return sLabel
    End Get
  End Property
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(AdditionalInformationForm_TortenixFormCSS))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' The CSS field follows the same read-only rule, so a form without CSS, or no form at
            ' all, hides it.
            If AdditionalInformationForm_TortenixFormCSS = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTortenixForm", "Archive")>
  Public Property AdditionalInformationForm_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim pLKVal As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
      ' An unresolved form reads as not archived.
      If pLKVal Is Nothing Then Return False
      Return pLKVal.Archive
    End Get
    Set(value As Boolean)

    End Set
  End Property
  Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc(NameOf(AdditionalInformationForm_Archive), sLabel) Then
        sLabel = GetTextString("Archive", "Archive")
      End If
      Return sLabel
    End Get
  End Property
  Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(AdditionalInformationForm_Archive))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Both branches give True, so this field is shown by default in every view mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Resolves LeaveReason to an LKLeaveReasonViewModel using the record card shortcut, the list
  ''' source rules and the cache field shared by the other lookups in this class.
  ''' </summary>
  Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    Get
      With Me
        If .LeaveReason IsNot Nothing Then
          If .ParentCollection IsNot Nothing AndAlso
            .ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
            .ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(LeaveReasonViewModel) Then
            Return DirectCast(.ParentCollection.ParentRecordCardViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
          ElseIf .ParentCollection IsNot Nothing AndAlso .ParentCollection.LeaveReasonLK Is Nothing Then
            Return Nothing
          ElseIf .ParentCollection Is Nothing AndAlso .LeaveReasonLK Is Nothing Then
            Return Nothing
          End If

          ' A cache miss clears the field and searches the collection's LeaveReasonLK when in a
          ' collection, otherwise the record's own list.
          If .m_LeaveReason_LeaveReasonLK Is Nothing OrElse
             .m_LeaveReason_LeaveReasonLK.ID <> .LeaveReason Then
            .m_LeaveReason_LeaveReasonLK = Nothing
            If .ParentCollection IsNot Nothing Then
              For Each pLK As LKLeaveReasonViewModel In .ParentCollection.LeaveReasonLK
                If pLK.ID = .LeaveReason Then
                  .m_LeaveReason_LeaveReasonLK = pLK
                  Exit For
                End If
              Next
            Else
              For Each pLK As LKLeaveReasonViewModel In .LeaveReasonLK
                If pLK.ID = .LeaveReason Then
                  .m_LeaveReason_LeaveReasonLK = pLK
                  Exit For
                End If
              Next
            End If
          End If

          Return .m_LeaveReason_LeaveReasonLK
        End If
        Return Nothing
      End With

    End Get

    Set(Value As LKLeaveReasonViewModel)
      With Me
        ' Caches the item. The key is written and Modified raised only when the item is
        ' non-Nothing and its ID is new or the key is Nothing.
        .m_LeaveReason_LeaveReasonLK = Value
        If .m_LeaveReason_LeaveReasonLK IsNot Nothing AndAlso
          (.LeaveReason <> .m_LeaveReason_LeaveReasonLK.ID OrElse .LeaveReason Is Nothing) Then
          .LeaveReason = .m_LeaveReason_LeaveReasonLK.ID
          If .Attached Then
            .ParentCollection.Modified = True
          Else
            .Modified = True
          End If
        End If
      End With
    End Set
  End Property

  ''' <summary>
  ''' Shows the leave reason's display name, or Nothing when unresolved. The setter ignores input.
  ''' </summary>
  Public Property LeaveReason_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim pLKVal As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.DisplayName
    End Get
    Set(value As String)

    End Set
  End Property

  ''' <summary>
  ''' The description limit for leave reasons is 30 characters, shorter than the 100 used by the
  ''' other lookups here.
  ''' </summary>
  <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
  Public Property LeaveReason_LeaveReasonDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LeaveReasonDsc Value)"
      Dim pLKVal As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.LeaveReasonDsc
    End Get
    Set(value As String)

    End Set
  End Property
  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
    Get
      Dim sLabel As String = ""
      ' A user label takes precedence; otherwise the text is looked up under "LeaveReasonDsc" with
      ' "Leave Reason" as the default.
      If Not UserGetLabelDsc(NameOf(LeaveReason_LeaveReasonDsc), sLabel) Then
        sLabel = GetTextString("LeaveReasonDsc", "Leave Reason")
      End If
      Return sLabel
    End Get
  End Property
  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LeaveReason_LeaveReasonDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' In read-only mode, an applicant without a resolved leave reason has this field
            ' hidden.
            If LeaveReason_LeaveReasonDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblLeaveReason", "Archive")>
  Public Property LeaveReason_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim pLKVal As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
      If pLKVal Is Nothing Then Return False
      ' A missing leave reason reads as not archived.
      Return pLKVal.Archive
    End Get
    Set(value As Boolean)

    End Set
  End Property
  Public ReadOnly Property LeaveReason_Archive_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc(NameOf(LeaveReason_Archive), sLabel) Then
        sLabel = GetTextString("Archive", "Archive")
      End If
      Return sLabel
    End Get
  End Property
  Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LeaveReason_Archive))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' This field is visible under UseDefault regardless of view mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Resolves ExamCentre to an LKExamBoardCentreViewModel. The shortcut applies only when the
  ''' collection's parent card is exactly an ExamBoardCentreViewModel.
  ''' </summary>
  Public Property ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
    Get
      With Me
        If .ExamCentre IsNot Nothing Then
          If .ParentCollection IsNot Nothing AndAlso
            .ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
            .ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(ExamBoardCentreViewModel) Then
            Return DirectCast(.ParentCollection.ParentRecordCardViewModel, ExamBoardCentreViewModel).LKExamBoardCentreViewModel
          ElseIf .ParentCollection IsNot Nothing AndAlso .ParentCollection.ExamBoardCentreLK Is Nothing Then
            Return Nothing
          ElseIf .ParentCollection Is Nothing AndAlso .ExamBoardCentreLK Is Nothing Then
            Return Nothing
          End If

          ' The cached centre is reused while its ID matches ExamCentre; otherwise a fresh search
          ' replaces it, leaving Nothing when no ID matches.
          If .m_ExamCentre_ExamBoardCentreLK Is Nothing OrElse
             .m_ExamCentre_ExamBoardCentreLK.ID <> .ExamCentre Then
            .m_ExamCentre_ExamBoardCentreLK = Nothing
            If .ParentCollection IsNot Nothing Then
              For Each pLK As LKExamBoardCentreViewModel In .ParentCollection.ExamBoardCentreLK
                If pLK.ID = .ExamCentre Then
                  .m_ExamCentre_ExamBoardCentreLK = pLK
                  Exit For
                End If
              Next
            Else
              For Each pLK As LKExamBoardCentreViewModel In .ExamBoardCentreLK
                If pLK.ID = .ExamCentre Then
                  .m_ExamCentre_ExamBoardCentreLK = pLK
                  Exit For
                End If
              Next
            End If
          End If

          Return .m_ExamCentre_ExamBoardCentreLK
        End If
        Return Nothing
      End With

    End Get

    Set(Value As LKExamBoardCentreViewModel)
      With Me
        ' Assigning a centre caches it and, when its ID differs or the key is Nothing, writes the
        ' ID into ExamCentre and marks the owning collection or the record as modified.
        .m_ExamCentre_ExamBoardCentreLK = Value
        If .m_ExamCentre_ExamBoardCentreLK IsNot Nothing AndAlso
          (.ExamCentre <> .m_ExamCentre_ExamBoardCentreLK.ID OrElse .ExamCentre Is Nothing) Then
          .ExamCentre = .m_ExamCentre_ExamBoardCentreLK.ID
          If .Attached Then
            .ParentCollection.Modified = True
          Else
            .Modified = True
          End If
        End If
      End With
    End Set
  End Property

  ''' <summary>
  ''' Display name of the resolved centre. Writes are discarded.
  ''' </summary>
  Public Property ExamCentre_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim pLKVal As LKExamBoardCentreViewModel = Me.ExamCentre_ExamBoardCentreLK
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.DisplayName
    End Get
    Set(value As String)

    End Set
  End Property

  ''' <summary>
  ''' Mirrors the centre description with a 100-character editor limit.
  ''' </summary>
  <VSEditor("tblExamBoardCentre", "ExamBoardCentreDsc", MaxLength:=100)>
  Public Property ExamCentre_ExamBoardCentreDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ExamBoardCentreDsc Value)"
      Dim pLKVal As LKExamBoardCentreViewModel = ExamCentre_ExamBoardCentreLK
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.ExamBoardCentreDsc
    End Get
    Set(value As String)

    End Set
  End Property
  Public ReadOnly Property ExamCentre_ExamBoardCentreDsc_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc(NameOf(ExamCentre_ExamBoardCentreDsc), sLabel) Then
        sLabel = GetTextString("ExamBoardCentreDsc", "Exam Board Centre")
      End If
      Return sLabel
    End Get
  End Property
  Public ReadOnly Property ExamCentre_ExamBoardCentreDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ExamCentre_ExamBoardCentreDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' In read-only mode, a centre that is unresolved or has an empty description is
            ' hidden.
            If ExamCentre_ExamBoardCentreDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Exposes the exam board Guid held on the resolved centre item. The setter is empty, so the
  ''' board cannot be changed from here.
  ''' </summary>
  <VSEditor("tblExamBoardCentre", "ExamBoard")>
  Public Property ExamCentre_ExamBoard As Guid
    Get
      ' Design mode returns a fixed parsed Guid without consulting the lookup.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim pLKVal As LKExamBoardCentreViewModel = ExamCentre_ExamBoardCentreLK
      ' Returning Nothing from a Guid property yields the default Guid value, so an unresolved
      ' centre is indistinguishable from a centre whose board holds that default.
      If pLKVal Is Nothing Then Return Nothing
      Return pLKVal.ExamBoard
    End Get
    Set(value As Guid)

    End Set
  End Property
  Public ReadOnly Property ExamCentre_ExamBoard_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc(NameOf(ExamCentre_ExamBoard), sLabel) Then
        ' A user label takes precedence; otherwise the text is looked up under "ExamBoard" with
        ' "Exam Board" as the default.
        sLabel = GetTextString("ExamBoard", "Exam Board")
      End If
      Return sLabel
    End Get
  End Property
  Public ReadOnly Property ExamCentre_ExamBoard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ExamCentre_ExamBoard))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Unlike the description fields, the board is not hidden when empty: under UseDefault it
          ' is visible in every view mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

End Class
