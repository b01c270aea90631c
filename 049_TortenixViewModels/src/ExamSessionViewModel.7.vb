' Extends the exam-session record card view model with lookup-backed properties for its ledger
' code, exam board, VAT code and additional information form. Each lookup has one getter that
' resolves and caches the matching item, and the display, description, archive, label and
' visibility properties all read through that getter. Visibility combines a per-field override
' from UserCodeCheckVisibility with ViewMode, and blank values are hidden in read-only mode. The
' rest of the file holds media and content-type state, a booking link, and the applicant grid that
' InitialiseViewModel creates and that FilterOn and ViewModeChanged forward to. It also supplies
' tab labels and tab visibility, and raises extra notifications for properties that depend on
' other fields.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models.Finance

Partial Public Class ExamSessionViewModel
  Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.ExamSessionModel)


#Region "LK Viewmodels"

#End Region

#Region "Media"
#End Region

#Region "Lookups"

  ''' <summary>
  ''' Resolves the LedgerCode ID to its entry in LedgerCodeLK. The entry is cached in
  ''' m_LedgerCode_LedgerCodeLK, so repeated reads skip the scan while the cached ID still equals
  ''' LedgerCode. All the LedgerCode_ display and visibility properties below depend on this getter.
  ''' </summary>
  Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    Get
      ' If the lookup list is not loaded yet, there is nothing to resolve, so Nothing is returned
      ' and the cache is left as it was.
      If LedgerCodeLK Is Nothing Then
        Return Nothing
      Else
        ' The cache is rebuilt when it is empty or stale. For example, if LedgerCode changed from
        ' 3 to 5 while the cached item still has ID 3, the cache is cleared and the list is
        ' scanned for ID 5.
        If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> LedgerCode Then
          ' The cache is cleared before the scan so that a code with no match in the list yields
          ' Nothing rather than the old item; the next read then scans again.
          m_LedgerCode_LedgerCodeLK = Nothing
          For Each lookupItem As LKLedgerCodeViewModel In LedgerCodeLK
            If lookupItem.ID = LedgerCode Then
              m_LedgerCode_LedgerCodeLK = lookupItem
              Exit For
            End If
          Next
        End If
        Return m_LedgerCode_LedgerCodeLK
      End If
    End Get
    Set(value As LKLedgerCodeViewModel)
      ' Assigning Nothing only clears the cache and leaves LedgerCode unchanged, so the next read
      ' finds the item for the existing code again.
      m_LedgerCode_LedgerCodeLK = value
      ' LedgerCode and Modified are written only when the chosen item carries a different ID, so
      ' selecting the item already in use does not mark the record dirty.
      If m_LedgerCode_LedgerCodeLK IsNot Nothing AndAlso LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
        LedgerCode = m_LedgerCode_LedgerCodeLK.ID
        Modified = True
      End If
    End Set
  End Property

  Public ReadOnly Property LedgerCode_DisplayName As String
    Get
      ' In the designer, a placeholder is returned so layouts show text without a loaded lookup.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Dim lookupItem As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.DisplayName
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' The VSEditor attribute ties this read-only value to the LedgerCodeDsc column of tblLedgerCode
  ''' with a 50-character limit.
  ''' </summary>
  <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
  Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LedgerCodeDsc Value)"
      Else
        Dim lookupItem As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.LedgerCodeDsc
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
    Get
      Dim labelText As String = ""
      ' A user-defined label wins when UserGetLabelDsc returns True; otherwise the text comes from
      ' EnsembleViewModel.GetTextString, with "Ledger Code" as its default.
      If Not UserGetLabelDsc("LedgerCode_LedgerCodeDsc", labelText) Then labelText = EnsembleViewModel.GetTextString("LedgerCodeDsc", "Ledger Code")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
    Get
      ' A user override of Hidden or Visible decides outright, and any value not listed hides the
      ' field. Under Standard, the field is shown while editing but hidden in read-only mode when
      ' it has nothing to display.
      Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' VB string comparison treats Nothing as equal to "", so an unresolved lookup also
            ' hides the field here.
            If LedgerCode_LedgerCodeDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
  Public ReadOnly Property LedgerCode_LedgerCodeRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LedgerCodeRef Value)"
      Else
        Dim lookupItem As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.LedgerCodeRef
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("LedgerCode_LedgerCodeRef", labelText) Then labelText = EnsembleViewModel.GetTextString("LedgerCodeRef", "Ledger Code Ref")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            If LedgerCode_LedgerCodeRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Reads the archive flag of the resolved ledger code item. The value is False in the designer
  ''' and when no item resolves, so a missing lookup reads as not archived.
  ''' </summary>
  <VSEditor("tblLedgerCode", "Archive")>
  Public ReadOnly Property LedgerCode_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Dim lookupItem As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
        If lookupItem Is Nothing Then
          Return False
        Else
          Return lookupItem.Archive
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property LedgerCode_Archive_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("LedgerCode_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          ' Under Standard, this flag is shown in both view modes, because a Boolean has no blank
          ' value to hide.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Works the same way as the ledger code lookup, but matches ExamBoard against the IDs in
  ''' ExamBoardLK and caches the result in m_ExamBoard_ExamBoardLK.
  ''' </summary>
  Public Property ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Get
      If ExamBoardLK Is Nothing Then
        Return Nothing
      Else
        If m_ExamBoard_ExamBoardLK Is Nothing OrElse m_ExamBoard_ExamBoardLK.ID <> ExamBoard Then
          m_ExamBoard_ExamBoardLK = Nothing
          For Each lookupItem As LKExamBoardViewModel In ExamBoardLK
            If lookupItem.ID = ExamBoard Then
              m_ExamBoard_ExamBoardLK = lookupItem
              Exit For
            End If
          Next
        End If
        Return m_ExamBoard_ExamBoardLK
      End If
    End Get
    Set(value As LKExamBoardViewModel)
      ' As with the other lookups, assigning Nothing leaves ExamBoard unchanged, and only a
      ' different ID updates ExamBoard and sets Modified.
      m_ExamBoard_ExamBoardLK = value
      If m_ExamBoard_ExamBoardLK IsNot Nothing AndAlso ExamBoard <> m_ExamBoard_ExamBoardLK.ID Then
        ExamBoard = m_ExamBoard_ExamBoardLK.ID
        Modified = True
      End If
    End Set
  End Property

  Public ReadOnly Property ExamBoard_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Dim lookupItem As LKExamBoardViewModel = ExamBoard_ExamBoardLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.DisplayName
        End If
      End If
    End Get
  End Property

  <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
  Public ReadOnly Property ExamBoard_ExamBoardName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ExamBoardName Value)"
      Else
        Dim lookupItem As LKExamBoardViewModel = ExamBoard_ExamBoardLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.ExamBoardName
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ExamBoard_ExamBoardName", labelText) Then labelText = EnsembleViewModel.GetTextString("ExamBoardName", "Exam Board Name")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_ExamBoardName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' A missing board name or an unresolved exam board hides this field in read-only mode.
            If ExamBoard_ExamBoardName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblExamBoard", "Archive")>
  Public ReadOnly Property ExamBoard_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Dim lookupItem As LKExamBoardViewModel = ExamBoard_ExamBoardLK
        If lookupItem Is Nothing Then
          Return False
        Else
          Return lookupItem.Archive
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("ExamBoard_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          ' The archive flag stays visible under Standard in every view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Resolves VATCode against VATCodeLK and caches the match in m_VATCode_VATCodeLK. The rate and
  ''' description below are read from the cached item.
  ''' </summary>
  Public Property VATCode_VATCodeLK As LKVATCodeViewModel
    Get
      If VATCodeLK Is Nothing Then
        Return Nothing
      Else
        If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
          m_VATCode_VATCodeLK = Nothing
          For Each lookupItem As LKVATCodeViewModel In VATCodeLK
            If lookupItem.ID = VATCode Then
              m_VATCode_VATCodeLK = lookupItem
              Exit For
            End If
          Next
        End If
        Return m_VATCode_VATCodeLK
      End If
    End Get
    Set(value As LKVATCodeViewModel)
      m_VATCode_VATCodeLK = value
      ' The VAT code is rewritten and the record marked modified only when the selected item's ID
      ' differs from the current VATCode.
      If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
        VATCode = m_VATCode_VATCodeLK.ID
        Modified = True
      End If
    End Set
  End Property

  Public ReadOnly Property VATCode_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Dim lookupItem As LKVATCodeViewModel = VATCode_VATCodeLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.DisplayName
        End If
      End If
    End Get
  End Property

  <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
  Public ReadOnly Property VATCode_VATCodeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(VATCodeDsc Value)"
      Else
        Dim lookupItem As LKVATCodeViewModel = VATCode_VATCodeLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.VATCodeDsc
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property VATCode_VATCodeDsc_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("VATCode_VATCodeDsc", labelText) Then labelText = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            If VATCode_VATCodeDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the rate of the resolved VAT code. The designer shows 1, and an unresolved code gives
  ''' 0.
  ''' </summary>
  <VSEditor("tblVATCode", "VATRate")>
  Public ReadOnly Property VATCode_VATRate As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Dim lookupItem As LKVATCodeViewModel = VATCode_VATCodeLK
        If lookupItem Is Nothing Then
          Return 0
        Else
          Return lookupItem.VATRate
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property VATCode_VATRate_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("VATCode_VATRate", labelText) Then labelText = EnsembleViewModel.GetTextString("VATRate", "VATRate")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property VATCode_VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' In read-only mode, a rate of 0 is hidden. This means a VAT code whose rate is 0 is
            ' hidden in the same way as no code at all.
            If VATCode_VATRate = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblVATCode", "Archive")>
  Public ReadOnly Property VATCode_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Dim lookupItem As LKVATCodeViewModel = VATCode_VATCodeLK
        If lookupItem Is Nothing Then
          Return False
        Else
          Return lookupItem.Archive
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property VATCode_Archive_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("VATCode_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property VATCode_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Unlike the other lookups, AdditionalInformationForm is a nullable ID. When it has no value,
  ''' the getter returns Nothing without touching TortenixFormLK or the cache.
  ''' </summary>
  Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Get
      If AdditionalInformationForm.HasValue Then
        If TortenixFormLK Is Nothing Then
          Return Nothing
        Else
          ' HasValue is already true here, so this comparison yields a real Boolean. A stale cache
          ' is rebuilt in the same way as for the other lookups.
          If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
            m_AdditionalInformationForm_TortenixFormLK = Nothing
            For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
              If lookupItem.ID = AdditionalInformationForm Then
                m_AdditionalInformationForm_TortenixFormLK = lookupItem
                Exit For
              End If
            Next
          End If
          Return m_AdditionalInformationForm_TortenixFormLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKTortenixFormViewModel)
      m_AdditionalInformationForm_TortenixFormLK = value
      ' The HasValue test is needed because comparing an empty nullable with an ID gives Nothing,
      ' not True. Without it, choosing a form while none is set would not store the ID or mark the
      ' record modified.
      If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse Not AdditionalInformationForm.HasValue) Then
        AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
        Modified = True
      End If
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationForm_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Dim lookupItem As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.DisplayName
        End If
      End If
    End Get
  End Property

  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TortenixFormDsc Value)"
      Else
        Dim lookupItem As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.TortenixFormDsc
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", labelText) Then labelText = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' When the form description is missing or the form does not resolve, the value
            ' compares equal to "", so the field is hidden in read-only mode.
            If AdditionalInformationForm_TortenixFormDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The CSS column allows up to 10000 characters. It is surfaced read-only from the resolved form
  ''' item.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TortenixFormCSS Value)"
      Else
        Dim lookupItem As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
        If lookupItem Is Nothing Then
          Return Nothing
        Else
          Return lookupItem.TortenixFormCSS
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormCSS", labelText) Then labelText = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormCSS")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' In read-only mode, an empty or unresolved CSS value hides this field, in the same
            ' way as the description.
            If AdditionalInformationForm_TortenixFormCSS = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTortenixForm", "Archive")>
  Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Dim lookupItem As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
        If lookupItem Is Nothing Then
          Return False
        Else
          Return lookupItem.Archive
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("AdditionalInformationForm_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          ' The form's archive flag is always shown under Standard, whatever the view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Each read builds a new view model wired to an empty ExamSessionModel and an empty
  ''' LKExamSessionModel, for use as designer data. Nothing is shared between calls.
  ''' </summary>
  Public Shared ReadOnly Property ExamSessionViewModel_DesignMode As ExamSessionViewModel
    Get
      Dim designViewModel As New ExamSessionViewModel()
      Dim designModel As New Tortenix.Xperios.Models.ExamSessionModel()
      designViewModel.ItemModel = designModel
      Dim designLKModel As New Tortenix.Models.LKExamSessionModel()
      Dim designLKViewModel As New LKExamSessionViewModel()
      designLKViewModel.LKExamSessionModel = designLKModel
      designViewModel.LKViewModel = designLKViewModel
      Return designViewModel
    End Get
  End Property

  Public Property MediaData As Byte()
    Get
      Return m_MediaData
    End Get
    Set(value As Byte())
      ' The side effects below run only when ChangePropertyValue returns True, so assigning the
      ' same value raises nothing and does not mark the record modified.
      If ChangePropertyValue(m_MediaData, value) Then
        RaisePropertyChanged(NameOf(MediaData))
        Modified = True
        ' MediaHasChanged is kept separate from Modified, so code can tell that the media bytes
        ' themselves changed. ImageExists then follows whether the new value is Nothing.
        MediaHasChanged = True
        If value Is Nothing Then
          ImageExists = False
        Else
          ImageExists = True
        End If
      End If
    End Set
  End Property

  Public Property ContentType As String
    Get
      Return m_ContentType
    End Get
    Set(value As String)
      ' Unlike MediaData, a change here only raises its notification and does not set Modified.
      If ChangePropertyValue(m_ContentType, value) Then RaisePropertyChanged(NameOf(ContentType))
    End Set
  End Property

  Public ReadOnly Property LinkURL As String
    Get
      ' The link starts from the web portal address chosen for the live or test environment and
      ' the current customer's prefix. It then appends the customer number to the booking path,
      ' the session code as the c query value, and a fixed v value.
      Return $"{Tortenix.Models.WebPortal.WebPortalAddress(DataProxy.ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix)}/Registration/Booking/{EnsembleViewModel.CurrentCustomer.CustomerNo}?c={ExamSessionCode}&v=7"
    End Get
  End Property

  ''' <summary>
  ''' This property forwards to the applicant grid's filter. It reads False and ignores writes while
  ''' the grid has not been created by InitialiseViewModel.
  ''' </summary>
  Public Property FilterOn As Boolean
    Get
      If ExamSessionApplicantViewModelCollection Is Nothing Then Return False
      Return ExamSessionApplicantViewModelCollection.FilterOn
    End Get
    Set(value As Boolean)
      If ExamSessionApplicantViewModelCollection IsNot Nothing AndAlso ChangePropertyValue(ExamSessionApplicantViewModelCollection.FilterOn, value) Then
        RaisePropertyChanged(NameOf(FilterOn))
        ' The toolbar is refreshed after a real filter change, so buttons that depend on the
        ' filter state pick up the new value.
        RefreshToolBar()
      End If
    End Set
  End Property

  Public Property ExamSessionApplicantViewModelCollection As ExamSessionApplicantViewModelCollection
    Get
      Return m_ExamSessionApplicantViewModelCollection
    End Get
    Set(value As ExamSessionApplicantViewModelCollection)
      ' Assigning the grid through this property raises a change notification, so bindings
      ' attached before InitialiseViewModel ran see the new collection.
      If ChangePropertyValue(m_ExamSessionApplicantViewModelCollection, value) Then
        RaisePropertyChanged(NameOf(ExamSessionApplicantViewModelCollection))
      End If
    End Set
  End Property

#Region "Labels"

  Public ReadOnly Property TabDetail_Label As String
    Get
      ' Each tab label is looked up in Language by its own property name, and the English text is
      ' passed as the default.
      Return Language.GetLanguageString(NameOf(TabDetail_Label), "Detail")
    End Get
  End Property

  Public ReadOnly Property TabApplicants_Label As String
    Get
      Return Language.GetLanguageString(NameOf(TabApplicants_Label), "Applicants")
    End Get
  End Property

  Public ReadOnly Property TabInstructions_Label As String
    Get
      Return Language.GetLanguageString(NameOf(TabInstructions_Label), "Instructions")
    End Get
  End Property

  Public ReadOnly Property TabCatalogue_Label As String
    Get
      Return Language.GetLanguageString(NameOf(TabCatalogue_Label), "Catalogue")
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Keeps the applicant grid in the same view mode as the card. While the grid does not exist yet,
  ''' nothing happens.
  ''' </summary>
  Public Overrides Sub ViewModeChanged()
    If ExamSessionApplicantViewModelCollection IsNot Nothing Then
      ExamSessionApplicantViewModelCollection.ViewMode = ViewMode
    End If
  End Sub

  ''' <summary>
  ''' The card asks for a fixed width of 1200.
  ''' </summary>
  Overrides Function UserGetFormWidth() As Integer

    Return 1200

  End Function

  ''' <summary>
  ''' The FinanceManager is created first, then the applicant grid. The grid is assigned through its
  ''' property so listeners receive a change notification.
  ''' </summary>
  Public Overrides Sub InitialiseViewModel()

    FinanceManager = New FinanceManager(Me, ParentContainerViewModel)

    'Grid View Models
    ExamSessionApplicantViewModelCollection = New ExamSessionApplicantViewModelCollection(Me, ParentContainerViewModel, Me, True) With {
      .ShowActivityDscInGrid = False,
      .ShowFinanceInGrid = True,
      .ShowPupilDetailsInGrid = True,
      .ShowPupil = True,
      .ShowDebtor = True,
      .AllowWithdrawalAction = Function() As Boolean
                                 ' The lambda reads the grid property each time it runs, not when
                                 ' it is created. Withdrawal is offered only when the grid has a
                                 ' current item and the current applicant's Status is "A".
                                 If ExamSessionApplicantViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso ExamSessionApplicantViewModelCollection.CurrentExamSessionApplicantViewModel.Status = "A" Then Return True
                                 Return False
                               End Function
      }

  End Sub


  ''' <summary>
  ''' The Catalogue tab follows ActivitySection_IsChecked. The Applicants and Statistics tabs appear
  ''' only in read-only mode, and any other tab name is always visible.
  ''' </summary>
  Public Overrides Function GetTabVisible(parameter As Object) As Boolean

    ' The parameter is an Object that is compared against string tab names, so a caller must pass
    ' the tab name as text.
    Select Case parameter
      Case "Catalogue"
        Return ActivitySection_IsChecked
      Case "Applicants", "Statistics"
        Return ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly

    End Select

    Return True

  End Function

  Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)

    ' The base handling runs first, so its modified tracking is in place before the dependent
    ' notifications below are raised.
    MyBase.PropertyModified(PropertyName, OldValue, SetModified)

    Select Case PropertyName
      Case NameOf(ActivitySection_IsChecked)
        ' Toggling the activity section changes the Catalogue result of GetTabVisible, so
        ' "TabVisible" is raised for bindings that use that name, and ActivityLevel_Visible is
        ' raised as well.
        RaisePropertyChanged("TabVisible")
        RaisePropertyChanged(NameOf(ActivityLevel_Visible))

      ' A change to RequestPrerequisite raises notifications for the two prerequisite visibility
      ' properties so bound fields update.
      Case NameOf(RequestPrerequisite)
        RaisePropertyChanged(NameOf(PrerequisiteQuestion_Visible))
        RaisePropertyChanged(NameOf(RequestPrerequisiteDate_Visible))

    End Select

  End Sub

End Class
