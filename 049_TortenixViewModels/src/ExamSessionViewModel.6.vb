' Exposes, for the record this view model wraps, read-only values taken from three lookup entries
' (service type, activity section and activity level), each with a display label and a visibility
' flag. Value getters go through ServiceType_ServiceTypeLK, ActivitySection_ActivitySectionLK or
' ActivityLevel_ActivityLevelLK. They return placeholder text or False in design mode, and Nothing
' or False when no entry resolves. Label getters try a per-user override keyed by the property
' name, then fall back to EnsembleViewModel.GetTextString. Visibility getters let a per-user
' setting force Show or Hide; otherwise Boolean fields always show, and text fields hide in View
' mode when empty. The two LK accessors shown cache the matched entry in a field and check it
' against the current ID; their setters write the ID back and set Modified.
Imports Tortenix.Core

Imports Tortenix.Core.ViewModels

Imports Tortenix.Models

Imports System.Data.SqlClient

Partial Public Class ExamSessionViewModel
  Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.ExamSessionModel)

#Region " Code "

#Region "  Fields  "

#Region "   Validation   "

#End Region

#Region "   Properties   "

#End Region

#End Region

#Region "  Contructors   "

#End Region

#Region "  Public Shared Functions   "

#End Region

#End Region

#Region " Properties "

#Region "  Models   "

#Region "   ServiceType_ServiceTypeLK   "

  '========================================================================================
  ' ServiceType_RequestLAC_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
    Get
      ' The per-user setting, keyed by this property's own name, is checked first; only a Default
      ' answer lets the view mode decide. For this Boolean field both view-mode branches give
      ' True, so under Default it shows in View, New and Edit alike. Only an explicit Hide, or a
      ' value outside the three listed, hides it.
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestLAC")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        ' Any CheckVisibilityEnum value other than Hide, Show or Default ends here and hides the
        ' field, so an unlisted value never shows it by accident.
        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestSEN
  '========================================================================================
  <VSEditor("tblServiceType", "RequestSEN")>
  Public ReadOnly Property ServiceType_RequestSEN As Boolean
    Get
      ' Design mode answers False without reading ServiceType_ServiceTypeLK, so no lookup is
      ' resolved while the view is rendered in a designer.
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        ' With no service type entry resolved the flag reads False, the same answer as an entry
        ' whose RequestSEN is False; callers cannot tell the two cases apart from this value
        ' alone.
        If objLK Is Nothing Then
          Return False
        Else
          Return objLK.RequestSEN
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestSEN_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestSEN_Label As String
    Get
      ' stReturn starts as an empty string and is passed to UserGetLabelDsc under this property's
      ' full name; on a True result whatever stReturn then holds is returned, so an override that
      ' leaves it untouched yields an empty label, not the fallback.
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ServiceType_RequestSEN", stReturn) = False Then
        ' The fallback lookup uses the bare column name as its key, without the ServiceType_
        ' prefix that the override lookup uses, so the two lookups are keyed differently.
        Return EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestSEN_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
    Get
      ' Same three-way rule as ServiceType_RequestLAC_Visible: a user Show or Hide wins outright,
      ' and the Default branch never hides this Boolean in any view mode.
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestSEN")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestPupilSchool
  '========================================================================================
  <VSEditor("tblServiceType", "RequestPupilSchool")>
  Public ReadOnly Property ServiceType_RequestPupilSchool As Boolean
    Get
      ' The property has no setter, so the service type's flags can only change through the lookup
      ' entry itself, never through this record.
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        If objLK Is Nothing Then
          Return False
        Else
          ' Nothing is stored here; the flag is read from the entry on every access, so it follows
          ' whichever entry ServiceType_ServiceTypeLK returns at that moment.
          Return objLK.RequestPupilSchool
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestPupilSchool_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestPupilSchool_Label As String
    Get
      Dim stReturn As String = ""

      ' Example: if UserGetLabelDsc returns False for ServiceType_RequestPupilSchool, the label
      ' becomes the result of GetTextString with key RequestPupilSchool and text Request Pupil
      ' School.
      If Me.UserGetLabelDsc("ServiceType_RequestPupilSchool", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestPupilSchool_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestPupilSchool_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestPupilSchool")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Both inner branches return True, so for this Boolean the View case gives the same
          ' answer as New and Edit.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestHasBeenInCare
  '========================================================================================
  <VSEditor("tblServiceType", "RequestHasBeenInCare")>
  Public ReadOnly Property ServiceType_RequestHasBeenInCare As Boolean
    Get
      ' Design mode and a missing entry both return False, so in a designer every Boolean from the
      ' service type appears unset.
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        If objLK Is Nothing Then
          Return False
        Else
          Return objLK.RequestHasBeenInCare
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestHasBeenInCare_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label As String
    Get
      Dim stReturn As String = ""

      ' The override is looked up under ServiceType_RequestHasBeenInCare, so a per-user label for
      ' this field does not affect a same-named column read from another lookup.
      If Me.UserGetLabelDsc("ServiceType_RequestHasBeenInCare", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestHasBeenInCare_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestHasBeenInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' In View mode this flag stays visible even when its value is False, unlike the text
          ' fields further down, which hide when empty; an unticked box is still shown.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestIsCarer
  '========================================================================================
  <VSEditor("tblServiceType", "RequestIsCarer")>
  Public ReadOnly Property ServiceType_RequestIsCarer As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKServiceTypeViewModel

        ' Each of these getters re-reads ServiceType_ServiceTypeLK instead of keeping its own
        ' copy, so at any instant they all report values from one and the same entry.
        objLK = Me.ServiceType_ServiceTypeLK
        If objLK Is Nothing Then
          Return False
        Else
          Return objLK.RequestIsCarer
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestIsCarer_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestIsCarer_Label As String
    Get
      Dim stReturn As String = ""

      ' Example: with no override for ServiceType_RequestIsCarer, the label comes from
      ' GetTextString with key RequestIsCarer and text Request Is Carer.
      If Me.UserGetLabelDsc("ServiceType_RequestIsCarer", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestIsCarer_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestIsCarer_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestIsCarer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestInterest
  '========================================================================================
  <VSEditor("tblServiceType", "RequestInterest")>
  Public ReadOnly Property ServiceType_RequestInterest As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        ' A missing entry gives False here, so a RequestInterest field bound to this value shows
        ' as unset, not as an error, before a service type is chosen.
        If objLK Is Nothing Then
          Return False
        Else
          Return objLK.RequestInterest
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestInterest_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestInterest_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ServiceType_RequestInterest", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestInterest_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestInterest_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestInterest")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestNationality
  '========================================================================================
  <VSEditor("tblServiceType", "RequestNationality")>
  Public ReadOnly Property ServiceType_RequestNationality As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        ' Same fallback as the other service type flags: no resolved entry means False, with no
        ' distinction from an entry whose RequestNationality is False.
        If objLK Is Nothing Then
          Return False
        Else
          Return objLK.RequestNationality
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestNationality_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestNationality_Label As String
    Get
      Dim stReturn As String = ""

      ' When UserGetLabelDsc reports True, its text is used unchanged, even if it is empty; the
      ' fallback is used only on a False result.
      If Me.UserGetLabelDsc("ServiceType_RequestNationality", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_RequestNationality_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_RequestNationality_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestNationality")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType1
  '========================================================================================
  <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType1 As String
    Get
      ' In design mode a placeholder string naming the column is returned instead of Nothing, so
      ' the designer shows sample text for the field.
      If Bootstrapper.isDesignMode = True Then
        Return "(DelegateType1 Value)"
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        ' With no service type entry the result is Nothing rather than an empty string; the
        ' visibility check below treats both alike, because VB string equality counts Nothing as
        ' equal to an empty string.
        If objLK Is Nothing Then
          Return Nothing
        Else
          ' The attribute's MaxLength of 50 is not enforced by this getter; the entry's string is
          ' returned as it is.
          Return objLK.DelegateType1
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType1_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_DelegateType1_Label As String
    Get
      Dim stReturn As String = ""

      ' Unlike the Boolean labels, the fallback text here adds a space before the digit, giving
      ' Delegate Type 1 for key DelegateType1.
      If Me.UserGetLabelDsc("ServiceType_DelegateType1", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType1_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In View mode the field hides when its value is empty. Example: no entry selected
              ' gives Nothing, Nothing compared with an empty string is True, so the result is
              ' False and the field hides. A non-empty value such as any 50-character text shows
              ' it. In New and Edit the value is not checked, so the field always shows.
              If Me.ServiceType_DelegateType1 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType2
  '========================================================================================
  <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType2 As String
    Get
      ' Each delegate type placeholder carries its own column name, so the four fields can be told
      ' apart in a designer.
      If Bootstrapper.isDesignMode = True Then
        Return "(DelegateType2 Value)"
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        If objLK Is Nothing Then
          ' Nothing here, as for DelegateType1, so DelegateType2 hides in View mode whenever no
          ' service type entry resolves.
          Return Nothing
        Else
          Return objLK.DelegateType2
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType2_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_DelegateType2_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ServiceType_DelegateType2", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType2_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Example: an entry whose DelegateType2 holds text shows the field in View mode; an
              ' entry whose DelegateType2 is empty hides it, as does having no entry at all.
              If Me.ServiceType_DelegateType2 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType3
  '========================================================================================
  <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType3 As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(DelegateType3 Value)"
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          ' Read from the entry on each access like the other delegate types, so a change to the
          ' entry's DelegateType3 shows up on the next read.
          Return objLK.DelegateType3
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType3_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_DelegateType3_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ServiceType_DelegateType3", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType3_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType3")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' This View-mode rule depends on ServiceType_DelegateType3, so it resolves the
              ' lookup entry each time visibility is checked.
              If Me.ServiceType_DelegateType3 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType4
  '========================================================================================
  <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType4 As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(DelegateType4 Value)"
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          ' Returns the entry's DelegateType4 as it is, which may itself be Nothing or empty; both
          ' hide the field in View mode.
          Return objLK.DelegateType4
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType4_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_DelegateType4_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ServiceType_DelegateType4", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_DelegateType4_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType4")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Same emptiness rule as the other delegate types; a user Show still displays the
              ' field in View mode even when its value is empty.
              If Me.ServiceType_DelegateType4 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ServiceType_Archive
  '========================================================================================
  <VSEditor("tblServiceType", "Archive")>
  Public ReadOnly Property ServiceType_Archive As Boolean
    Get
      ' Archive is read from the service type entry, not from this record; ActivitySection_Archive
      ' and ActivityLevel_Archive read the same-named column from their own entries.
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKServiceTypeViewModel

        objLK = Me.ServiceType_ServiceTypeLK
        If objLK Is Nothing Then
          Return False
        Else
          Return objLK.Archive
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_Archive_Label
  '========================================================================================
  Public ReadOnly Property ServiceType_Archive_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ServiceType_Archive", stReturn) = False Then
        ' All three Archive labels fall back to the same key and text, so without overrides they
        ' read alike; they can differ only through overrides, which are keyed by their prefixed
        ' names.
        Return EnsembleViewModel.GetTextString("Archive", "Archive")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ServiceType_Archive_Visible
  '========================================================================================
  Public ReadOnly Property ServiceType_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#Region "  Parent Models   "

#Region " ActivitySection_ActivitySectionLK "

  '========================================================================================
  ' Property - Accessor - ActivitySection_ActivitySectionLK
  '========================================================================================
  ''' <summary>
  ''' Resolves the selected activity section entry from the ActivitySectionLK list by the
  ''' ActivitySection ID. The match is cached, so repeated reads for the same ID skip the scan.
  ''' Every ActivitySection_ value below reads through here.
  ''' </summary>
  Public Property ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
    Get
      '--------------------------------------------------------------------------------------
      ' Return stored value
      '--------------------------------------------------------------------------------------
      If Me.ActivitySection Is Nothing Then
        ' With no ActivitySection ID there is nothing to look up; the cached field is left as it
        ' is, not cleared.
        Return Nothing
      Else
        '----------------------------------------------------------------------------------
        ' Get from the related object if possible
        '----------------------------------------------------------------------------------

        If ActivitySectionLK Is Nothing Then
          ' A missing list also returns Nothing without touching the cache, so an earlier match is
          ' kept and rechecked against the ID once the list is available again.
          Return Nothing
        Else
          ' The cache is reused only while its ID equals ActivitySection. Example: the cache holds
          ' ID 5 and ActivitySection becomes 7, so the test fails, the cache is cleared and the
          ' list scanned; finding ID 7 stores that entry, and later reads with 7 skip the scan.
          ' Only IDs are compared, so if the list is replaced while the ID stays 7, the earlier
          ' object is still returned.
          If Me.m_ActivitySection_ActivitySectionLK Is Nothing OrElse
             Me.m_ActivitySection_ActivitySectionLK.ID <> Me.ActivitySection Then
            ' Clearing before the scan makes a failed scan leave Nothing instead of the stale
            ' entry; with no match the cache stays Nothing, so every later read scans again.
            Me.m_ActivitySection_ActivitySectionLK = Nothing
            For Each objLK In ActivitySectionLK
              ' The first entry whose ID matches wins and Exit For stops there, so a later entry
              ' with a duplicate ID is never returned.
              If objLK.ID = Me.ActivitySection Then
                Me.m_ActivitySection_ActivitySectionLK = objLK
                Exit For
              End If
            Next
          End If

          ' If the scan finds no match, this returns Nothing.
          Return Me.m_ActivitySection_ActivitySectionLK
        End If

      End If
    End Get
    Set(value As LKActivitySectionViewModel)
      '--------------------------------------------------------------------------------------
      ' Store value
      '--------------------------------------------------------------------------------------
      m_ActivitySection_ActivitySectionLK = value
      ' The entry is stored first, then its ID is written back only when it differs from
      ' ActivitySection or ActivitySection is empty. Example: with ActivitySection 7, assigning
      ' the entry with ID 7 changes nothing and leaves Modified as it was; assigning ID 9 sets
      ' ActivitySection to 9 and Modified to True. Assigning Nothing clears only the cache, and
      ' ActivitySection keeps its ID, so the next read scans and finds the same entry again.
      If Not m_ActivitySection_ActivitySectionLK Is Nothing AndAlso
         (Me.ActivitySection <> m_ActivitySection_ActivitySectionLK.ID Or
         Me.ActivitySection Is Nothing) Then
        ' Writing the ID here keeps ActivitySection and the cache in step, so the next Get finds
        ' matching IDs and returns the stored entry without a scan.
        Me.ActivitySection = m_ActivitySection_ActivitySectionLK.ID
        ' Modified is only ever set to True here, never cleared, and only when the ID actually
        ' changed.
        Me.Modified = True
      End If
    End Set
  End Property


#End Region

#Region "  LK Models   "

  '========================================================================================
  ' ActivitySection_DisplayName
  '========================================================================================
  Public ReadOnly Property ActivitySection_DisplayName As String
    Get
      ' DisplayName has no VSEditor attribute and no label or visibility property of its own here,
      ' unlike the column-backed values that follow.
      If Bootstrapper.isDesignMode = True Then
        Return "(DisplayName)"
      Else
        Dim objLK As LKActivitySectionViewModel

        objLK = Me.ActivitySection_ActivitySectionLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.DisplayName
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_ActivitySectionDsc
  '========================================================================================
  <VSEditor("tblActivitySection", "ActivitySectionDsc", MaxLength:=255)>
  Public ReadOnly Property ActivitySection_ActivitySectionDsc As String
    Get
      ' A placeholder naming the column is returned in design mode; at run time the description
      ' comes from the resolved activity section entry, or Nothing if none resolves.
      If Bootstrapper.isDesignMode = True Then
        Return "(ActivitySectionDsc Value)"
      Else
        Dim objLK As LKActivitySectionViewModel

        objLK = Me.ActivitySection_ActivitySectionLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.ActivitySectionDsc
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_ActivitySectionDsc_Label
  '========================================================================================
  Public ReadOnly Property ActivitySection_ActivitySectionDsc_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ActivitySection_ActivitySectionDsc", stReturn) = False Then
        ' The fallback caption is Activity Section, not the column name, so without an override
        ' the label reads as the section itself.
        Return EnsembleViewModel.GetTextString("ActivitySectionDsc", "Activity Section")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_ActivitySectionDsc_Visible
  '========================================================================================
  Public ReadOnly Property ActivitySection_ActivitySectionDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivitySection_ActivitySectionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In View mode an empty description hides the field. A missing ActivitySection ID, a
              ' missing list and an unmatched ID each make the getter return Nothing, which
              ' compares equal to an empty string, so all three cases hide it.
              If Me.ActivitySection_ActivitySectionDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_ActivitySectionNarrative
  '========================================================================================
  <VSEditor("tblActivitySection", "ActivitySectionNarrative", MaxLength:=1024)>
  Public ReadOnly Property ActivitySection_ActivitySectionNarrative As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(ActivitySectionNarrative Value)"
      Else
        Dim objLK As LKActivitySectionViewModel

        objLK = Me.ActivitySection_ActivitySectionLK
        ' No resolved entry gives Nothing; the 1024 MaxLength on the attribute is not applied by
        ' this getter.
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.ActivitySectionNarrative
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_ActivitySectionNarrative_Label
  '========================================================================================
  Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ActivitySection_ActivitySectionNarrative", stReturn) = False Then
        Return EnsembleViewModel.GetTextString("ActivitySectionNarrative", "Activity Section Narrative")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_ActivitySectionNarrative_Visible
  '========================================================================================
  Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivitySection_ActivitySectionNarrative")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Same View-mode rule as the description: the narrative field shows only when the
              ' entry holds non-empty text, unless a user Show or Hide overrides it.
              If Me.ActivitySection_ActivitySectionNarrative = "" Then
                Return False
              Else
                Return True
              End If
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_ImageExists
  '========================================================================================
  <VSEditor("tblActivitySection", "ImageExists")>
  Public ReadOnly Property ActivitySection_ImageExists As Boolean
    Get
      ' Only the entry's stored ImageExists flag is returned; nothing here checks for an actual
      ' image.
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKActivitySectionViewModel

        objLK = Me.ActivitySection_ActivitySectionLK
        If objLK Is Nothing Then
          Return False
        Else
          Return objLK.ImageExists
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_ImageExists_Label
  '========================================================================================
  Public ReadOnly Property ActivitySection_ImageExists_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ActivitySection_ImageExists", stReturn) = False Then
        ' The override key is the prefixed name ActivitySection_ImageExists, while the fallback
        ' key is the bare ImageExists.
        Return EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_ImageExists_Visible
  '========================================================================================
  Public ReadOnly Property ActivitySection_ImageExists_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivitySection_ImageExists")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' ImageExists stays visible in View mode whether True or False, since it is a Boolean
          ' and the emptiness rule applies only to text fields.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_Archive
  '========================================================================================
  <VSEditor("tblActivitySection", "Archive")>
  Public ReadOnly Property ActivitySection_Archive As Boolean
    Get
      ' Design mode and a missing entry both give False, so an unresolved activity section reads
      ' as not archived.
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKActivitySectionViewModel

        objLK = Me.ActivitySection_ActivitySectionLK
        If objLK Is Nothing Then
          Return False
        Else
          Return objLK.Archive
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_Archive_Label
  '========================================================================================
  Public ReadOnly Property ActivitySection_Archive_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ActivitySection_Archive", stReturn) = False Then
        ' Same fallback key and text as the other two Archive labels; only an override on
        ' ActivitySection_Archive sets this one apart.
        Return EnsembleViewModel.GetTextString("Archive", "Archive")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivitySection_Archive_Visible
  '========================================================================================
  Public ReadOnly Property ActivitySection_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivitySection_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#Region "  Parent LK Models   "

#Region " ActivityLevel_ActivityLevelLK "

  '========================================================================================
  ' Property - Accessor - ActivityLevel_ActivityLevelLK
  '========================================================================================
  ''' <summary>
  ''' Resolves the selected activity level entry from the ActivityLevelLK list by the
  ''' ActivityLevel ID, under the same rules as ActivitySection_ActivitySectionLK. There is no ID,
  ''' no list, or no match means Nothing, and the match is cached until the ID changes.
  ''' </summary>
  Public Property ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
    Get
      '--------------------------------------------------------------------------------------
      ' Return stored value
      '--------------------------------------------------------------------------------------
      If Me.ActivityLevel Is Nothing Then
        ' The same early exits apply: no ActivityLevel ID, then no list, each returns Nothing
        ' without changing m_ActivityLevel_ActivityLevelLK.
        Return Nothing
      Else
        '----------------------------------------------------------------------------------
        ' Get from the related object if possible
        '----------------------------------------------------------------------------------

        If ActivityLevelLK Is Nothing Then
          Return Nothing
        Else
          ' Example: the cache holds level ID 2 and ActivityLevel becomes 3, so the test fails,
          ' the cache is cleared and ActivityLevelLK scanned for ID 3. While ActivityLevel stays 3
          ' and a match was found, later reads return the stored entry directly.
          If Me.m_ActivityLevel_ActivityLevelLK Is Nothing OrElse
             Me.m_ActivityLevel_ActivityLevelLK.ID <> Me.ActivityLevel Then
            Me.m_ActivityLevel_ActivityLevelLK = Nothing
            For Each objLK In ActivityLevelLK
              ' The first matching ID wins, so if ActivityLevelLK holds two entries with ID 3, the
              ' earlier one is always returned.
              If objLK.ID = Me.ActivityLevel Then
                Me.m_ActivityLevel_ActivityLevelLK = objLK
                Exit For
              End If
            Next
          End If

          ' When no entry matches, the cleared cache makes this Nothing, and the scan runs again
          ' on every read until a matching entry exists.
          Return Me.m_ActivityLevel_ActivityLevelLK
        End If

      End If
    End Get
    Set(value As LKActivityLevelViewModel)
      '--------------------------------------------------------------------------------------
      ' Store value
      '--------------------------------------------------------------------------------------
      m_ActivityLevel_ActivityLevelLK = value
      ' Assigning an entry whose ID already equals ActivityLevel stores it but leaves Modified as
      ' it was; assigning Nothing clears the cache only, and the next Get finds the entry again by
      ' the unchanged ID.
      If Not m_ActivityLevel_ActivityLevelLK Is Nothing AndAlso
         (Me.ActivityLevel <> m_ActivityLevel_ActivityLevelLK.ID Or
         Me.ActivityLevel Is Nothing) Then
        Me.ActivityLevel = m_ActivityLevel_ActivityLevelLK.ID
        ' Modified is raised only when the ID really changes or is set for the first time; this
        ' accessor never resets it.
        Me.Modified = True
      End If
    End Set
  End Property


#End Region

#Region "  LK Models   "

  '========================================================================================
  ' ActivityLevel_DisplayName
  '========================================================================================
  Public ReadOnly Property ActivityLevel_DisplayName As String
    Get
      ' In design mode the placeholder (DisplayName) is returned; at run time the name comes from
      ' the resolved activity level entry, or Nothing.
      If Bootstrapper.isDesignMode = True Then
        Return "(DisplayName)"
      Else
        Dim objLK As LKActivityLevelViewModel

        objLK = Me.ActivityLevel_ActivityLevelLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.DisplayName
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivityLevel_ActivityLevelDsc
  '========================================================================================
  <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
  Public ReadOnly Property ActivityLevel_ActivityLevelDsc As String
    Get
      ' The attribute's MaxLength of 100 is not applied here; the entry's description is returned
      ' as it is, or Nothing when no level resolves.
      If Bootstrapper.isDesignMode = True Then
        Return "(ActivityLevelDsc Value)"
      Else
        Dim objLK As LKActivityLevelViewModel

        objLK = Me.ActivityLevel_ActivityLevelLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.ActivityLevelDsc
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivityLevel_ActivityLevelDsc_Label
  '========================================================================================
  Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ActivityLevel_ActivityLevelDsc", stReturn) = False Then
        ' The fallback caption is Activity Level, not the column name, so without an override the
        ' label reads as the level itself.
        Return EnsembleViewModel.GetTextString("ActivityLevelDsc", "Activity Level")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivityLevel_ActivityLevelDsc_Visible
  '========================================================================================
  Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivityLevel_ActivityLevelDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Example: ActivityLevel is Nothing, so the getter returns Nothing, which equals an
              ' empty string, and the field hides in View mode; once a level with a non-empty
              ' description is chosen it shows.
              If Me.ActivityLevel_ActivityLevelDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

  '========================================================================================
  ' ActivityLevel_Archive
  '========================================================================================
  <VSEditor("tblActivityLevel", "Archive")>
  Public ReadOnly Property ActivityLevel_Archive As Boolean
    Get
      ' Design mode and a missing entry both give False, so an unresolved activity level reads as
      ' not archived.
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        Dim objLK As LKActivityLevelViewModel

        objLK = Me.ActivityLevel_ActivityLevelLK
        If objLK Is Nothing Then
          Return False
        Else
          Return objLK.Archive
        End If
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivityLevel_Archive_Label
  '========================================================================================
  Public ReadOnly Property ActivityLevel_Archive_Label As String
    Get
      Dim stReturn As String = ""

      If Me.UserGetLabelDsc("ActivityLevel_Archive", stReturn) = False Then
        ' Shares the fallback key and text with the other Archive labels; the override key
        ' ActivityLevel_Archive is what can set it apart.
        Return EnsembleViewModel.GetTextString("Archive", "Archive")
      Else
        Return stReturn
      End If
    End Get
  End Property

  '========================================================================================
  ' ActivityLevel_Archive_Visible
  '========================================================================================
  Public ReadOnly Property ActivityLevel_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivityLevel_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Like every Boolean here, this flag shows in all view modes under Default; only a user
          ' Hide, or an unlisted enum value, removes it.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else '/* New,Edit  */
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#End Region

End Class
