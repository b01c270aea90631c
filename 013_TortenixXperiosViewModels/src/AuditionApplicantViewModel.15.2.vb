Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "11.26.1860"

#Region "DiscountCodeID"

  Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel

  ''' <summary>
  ''' This is the discount code lookup entry for DiscountCodeID, cached in
  ''' m_DiscountCodeID_DiscountCodeLK. Every DiscountCodeID_* detail property below reads through
  ''' this getter, so a stale cache would show another code's details.
  ''' </summary>
  Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Get
      ' With no DiscountCodeID, the cache is dropped so that no earlier code's details remain
      ' visible.
      If Me.DiscountCodeID Is Nothing Then
        m_DiscountCodeID_DiscountCodeLK = Nothing
      Else
        ' Resolve again only when nothing is cached or the cached entry no longer matches
        ' DiscountCodeID. Otherwise the cached entry is returned without scanning.
        If Me.m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse Me.m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
          m_DiscountCodeID_DiscountCodeLK = Nothing
          ' The check is on the exact type, so a class derived from DiscountCodeViewModel does
          ' not qualify and falls through to the list scan. When the parent is the discount code
          ' itself, its own lookup entry is used and no list is needed.
          If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(DiscountCodeViewModel) Then
            m_DiscountCodeID_DiscountCodeLK = CType(Me.ParentCollection.ParentUpdateableViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
          Else
            ' If there is no lookup list to search, the getter returns Nothing. The cache was
            ' already cleared, so the next read tries again.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.DiscountCodeLK Is Nothing Then Return Nothing
            If Me.ParentCollection Is Nothing AndAlso Me.DiscountCodeLK Is Nothing Then Return Nothing
            If Me.m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse Me.m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
              If Me.ParentCollection IsNot Nothing Then
                ' The first entry whose ID matches wins. If none matches, the cache stays
                ' Nothing and the getter returns Nothing.
                For Each item In Me.ParentCollection.DiscountCodeLK
                  If item.ID = Me.DiscountCodeID Then
                    Me.m_DiscountCodeID_DiscountCodeLK = item
                    Exit For
                  End If
                Next
              Else
                For Each item In Me.DiscountCodeLK
                  If item.ID = Me.DiscountCodeID Then
                    Me.m_DiscountCodeID_DiscountCodeLK = item
                    Exit For
                  End If
                Next
              End If
            End If
          End If
        End If
      End If
      Return Me.m_DiscountCodeID_DiscountCodeLK
    End Get
    Set(value As LKDiscountCodeViewModel)
      ' Assigning Nothing clears only the cache and leaves DiscountCodeID unchanged. The next
      ' Get then resolves the code again from that ID.
      m_DiscountCodeID_DiscountCodeLK = value
      If Me.m_DiscountCodeID_DiscountCodeLK IsNot Nothing Then
        Dim modified As Boolean? = Nothing

        ' When DiscountCodeID is Nothing, this comparison yields Nothing rather than False. The
        ' next line therefore forces True, so a first assignment always counts as a change.
        modified = Me.DiscountCodeID <> Me.m_DiscountCodeID_DiscountCodeLK.ID
        If Me.DiscountCodeID Is Nothing Then modified = True

        ' A Nothing flag fails this test just as False does, so only a real difference writes
        ' the ID and marks the item modified.
        If modified = True Then

          Me.DiscountCodeID = Me.m_DiscountCodeID_DiscountCodeLK.ID

          ' An attached item reports the change through its collection. A detached item flags
          ' itself.
          If Me.Attached Then
            Me.ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If
      End If

    End Set

  End Property

  ''' <summary>
  ''' This can be Nothing when no lookup entry resolves.
  ''' </summary>
  Public ReadOnly Property DiscountCodeID_DisplayName As String
    Get
      ' The designer gets a fixed placeholder and never touches the lookup or the parent
      ' collection.
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      Return DiscountCodeID_DiscountCodeLK?.DisplayName
    End Get
  End Property

  <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
  Public ReadOnly Property DiscountCodeID_DiscountCode As String
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DiscountCode Value)"
      Return DiscountCodeID_DiscountCodeLK?.DiscountCode
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
    Get
      Dim labelDsc As String = ""
      ' A user-supplied caption takes precedence. Otherwise the localized string for
      ' "DiscountCode" is used, with "Discount Code" as the fallback text.
      If Not Me.UserGetLabelDsc("DiscountCodeID_DiscountCode", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
    Get
      ' HIDDEN and VISIBLE are absolute. ENFORCE_NOTBLANK hides the field only in DisplayMode
      ' when it is blank, and in any other mode the field stays visible so it can be filled in.
      ' Any other result hides it.
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' In Visual Basic, a Nothing string compares equal to "". A missing lookup entry
            ' therefore hides the field just as an empty code does.
            If DiscountCodeID_DiscountCode = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
  Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DiscountCodeDsc Value)"
      Return DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' A Nothing description counts as blank here, the same as "".
            If DiscountCodeID_DiscountCodeDsc = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
  Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
    Get
      ' The designer sees "P" so that the formatted text shows "Percentage".
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "P"
      Return DiscountCodeID_DiscountCodeLK?.DiscountCodeType
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
    Get
      Dim value As String = ""
      ' A user-supplied formatted value wins. Otherwise the one-letter type code maps to its
      ' display text: "P" gives "Percentage" and "V" gives "Value". Any other letter, or no type
      ' at all, gives "".
      If Not Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeType", value) Then
        If DiscountCodeID_DiscountCodeType Is Nothing Then Return ""
        Select Case DiscountCodeID_DiscountCodeType
          Case "P" : value = "Percentage"
          Case "V" : value = "Value"
          Case Else : value = ""
        End Select
      End If
      Return value
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeType", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' A Nothing type counts as blank here, so the field is hidden in DisplayMode when no
            ' discount code is resolved.
            If DiscountCodeID_DiscountCodeType = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' ENFORCE_NOTBLANK always shows this option. There is no single value here that could be
  ''' blank.
  ''' </summary>
  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same rule as the Percentage option: only HIDDEN or an unknown result hides it.
  ''' </summary>
  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "DiscountCodeValue")>
  Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
      Return DiscountCodeID_DiscountCodeLK?.DiscountCodeValue
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
    Get
      Dim value As String = ""
      If Not Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", value) Then
        ' Without a user-supplied value, the number is written with the current culture. For
        ' example, 12.5 shows as "12.5" or "12,5" depending on the culture.
        Return String.Format("{0}", DiscountCodeID_DiscountCodeValue)
      End If
      Return value
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' A zero value counts as blank, so a value of 0 is hidden in DisplayMode under
            ' ENFORCE_NOTBLANK.
            If DiscountCodeID_DiscountCodeValue = 0 Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "NoOfUses")>
  Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
      Return DiscountCodeID_DiscountCodeLK?.NoOfUses
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_NoOfUses", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' A count of 0 is treated as blank and hidden in DisplayMode under ENFORCE_NOTBLANK.
            If DiscountCodeID_NoOfUses = 0 Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property


  <VSEditor("tblDiscountCode", "NoUsed")>
  Public ReadOnly Property DiscountCodeID_NoUsed As Integer
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
      Return DiscountCodeID_DiscountCodeLK?.NoUsed
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_NoUsed", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("NoUsed", "No Used")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoUsed")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' Zero uses count as blank, so an unused code shows no usage count in DisplayMode
            ' under ENFORCE_NOTBLANK.
            If DiscountCodeID_NoUsed = 0 Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
  Public ReadOnly Property DiscountCodeID_Email As String
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Email Value)"
      Return DiscountCodeID_DiscountCodeLK?.Email
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_Email_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_Email", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Email", "Email")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' A Nothing email compares equal to "" and is hidden in DisplayMode under
            ' ENFORCE_NOTBLANK.
            If DiscountCodeID_Email = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "ServiceType")>
  Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return DiscountCodeID_DiscountCodeLK?.ServiceType
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_ServiceType", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' For Guid scope fields, only Nothing counts as blank. Any Guid value, including one
            ' from the designer, keeps the field visible.
            If DiscountCodeID_ServiceType Is Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "ActivitySection")>
  Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return DiscountCodeID_DiscountCodeLK?.ActivitySection
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_ActivitySection", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' Only Nothing counts as blank for the activity section scope.
            If DiscountCodeID_ActivitySection Is Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "ActivityLevel")>
  Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return DiscountCodeID_DiscountCodeLK?.ActivityLevel
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_ActivityLevel", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' Only Nothing counts as blank for the activity level scope.
            If DiscountCodeID_ActivityLevel Is Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "Audition")>
  Public ReadOnly Property DiscountCodeID_Audition As Guid?
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return DiscountCodeID_DiscountCodeLK?.Audition
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_Audition_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_Audition", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Audition", "Audition")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' Only Nothing counts as blank for the audition scope.
            If DiscountCodeID_Audition Is Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "ExamSession")>
  Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return DiscountCodeID_DiscountCodeLK?.ExamSession
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_ExamSession", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ExamSession")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' Only Nothing counts as blank for the exam session scope.
            If DiscountCodeID_ExamSession Is Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDiscountCode", "EventID")>
  Public ReadOnly Property DiscountCodeID_EventID As Guid?
    Get
      If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return DiscountCodeID_DiscountCodeLK?.EventID
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_EventID_Label As String
    Get
      Dim labelDsc As String = ""
      If Not Me.UserGetLabelDsc("DiscountCodeID_EventID", labelDsc) Then
        labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("EventID", "Event ID")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_EventID")
        Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ENFORCE_NOTBLANK
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' Only Nothing counts as blank for the event scope.
            If DiscountCodeID_EventID Is Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region 'DiscountCodeID

#End Region

End Class
