' Extends the audition applicant view model in three ways. It resolves three foreign-key values
' (interest source, additional information form, leave reason) to lookup rows. It exposes each
' row's fields with matching label and visibility properties. It also maps the pupil activity
' contract from the base class onto the applicant's own fields. Each lookup getter keeps its last
' match in an m_ field and rescans only when the stored key changes. Its setter writes the row's
' ID back to the key and marks the parent collection, or the item itself, as modified. Most
' activity members read from LKAuditionApplicantViewModel when one is present and otherwise fall
' back to the item's own fields or its invoice collection.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Partial Public Class AuditionApplicantViewModel
  Inherits Tortenix.ViewModels.PupilActivityViewModel

#Region "VATCode_Archive Exposed List Item Properties"
  ''' <summary>
  ''' Visibility comes from UserCodeCheckVisibility first. No and Yes are returned as they are.
  ''' UseDefault is visible in every view mode, because the AddUnlinked branch adds no rule for this
  ''' field. If the check returns any other value, the getter ends without a Return, and VB then
  ''' gives the Boolean default, False.
  ''' </summary>
  Public ReadOnly Property VATCode_Archive_Visible() As Boolean
    Get
      Dim var As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("VATCode_Archive")
      Select Case var
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.AddUnlinked Then
            'Insert code to run when view mode is Add (unlinked) e.g.omit from drop down list. 
          Else
          End If
          Return True
      End Select
    End Get
  End Property
#End Region
#Region "InterestSourceLK"
  ''' <summary>
  ''' The getter resolves the InterestSource key to a lookup row and caches it in
  ''' m_InterestSource_InterestSourceLK. Example: with no parent collection and InterestSource = A,
  ''' the first read scans InterestSourceLK and caches the row whose ID is A. A second read with the
  ''' key still A returns the cached row without scanning. If the key changes to B, the IDs no
  ''' longer match, so the list is scanned again. If nothing matches, the cache stays Nothing, so
  ''' every later read scans again.
  ''' </summary>
  Public Property InterestSource_InterestSourceLK() As LKInterestSourceViewModel
    Get
      ' A null key always gives Nothing, whatever is cached or held by the parent.
      If InterestSource IsNot Nothing Then

        ' The check uses GetType Is, so only an exact InterestSourceViewModel parent card
        ' qualifies, not a subclass. When it does, that card's own lookup row is returned and the
        ' key is not compared at all.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(InterestSourceViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, InterestSourceViewModel).LKInterestSourceViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then
          Return Nothing
        Else 'Neither the Parent Collection or view cache
          Dim fetchNeeded As Boolean
          'See if it is already cached in the parent collection
          If m_InterestSource_InterestSourceLK Is Nothing Then
            'Fetching needed, the interestsource record could not be found in the cache
            fetchNeeded = True
          Else
            ' The key is known to be non-null at this point, so this comparison always gives True
            ' or False, never Nothing.
            If m_InterestSource_InterestSourceLK.ID <> InterestSource Then
              fetchNeeded = True
            End If
          End If
          If fetchNeeded Then
            ' The cache is cleared before the scan so that a failed search leaves Nothing behind,
            ' not the row for the previous key.
            m_InterestSource_InterestSourceLK = Nothing
            ' The list depends on attachment: a detached item scans its own InterestSourceLK,
            ' while an attached item scans the list shared by its parent collection.
            If ParentCollection Is Nothing Then
              For Each l In InterestSourceLK
                If l.ID = InterestSource Then
                  m_InterestSource_InterestSourceLK = l
                  Exit For
                End If
              Next
            Else
              For Each l In ParentCollection.InterestSourceLK
                If l.ID = InterestSource Then
                  m_InterestSource_InterestSourceLK = l
                  Exit For
                End If
              Next
            End If
          End If
          Return m_InterestSource_InterestSourceLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As LKInterestSourceViewModel)
      ' The row is cached before the key is synced. Setting Nothing clears the cache but leaves
      ' InterestSource unchanged, so the next read rescans for the old key. The Is Nothing test is
      ' required because comparing a null nullable key with an ID gives Nothing, which If treats
      ' as False. Without it, the first assignment to an empty key would never copy the ID. The
      ' Modified flag goes to ParentCollection when the item is attached and to the item itself
      ' otherwise.
      m_InterestSource_InterestSourceLK = value
      If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso (InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse InterestSource Is Nothing) Then
        InterestSource = m_InterestSource_InterestSourceLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          MyBase.Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Design mode returns a fixed placeholder. Otherwise the value comes through the lookup getter,
  ''' so each read may trigger its scan.
  ''' </summary>
  Public ReadOnly Property InterestSource_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        If InterestSource_InterestSourceLK Is Nothing Then
          Return Nothing
        Else
          Return InterestSource_InterestSourceLK.DisplayName
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Read-only. It returns the looked-up row's description, or Nothing when there is no key or no
  ''' match.
  ''' </summary>
  <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
  Public ReadOnly Property InterestSource_InterestSourceDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(InterestSourceDsc Value)"
      Else
        If InterestSource_InterestSourceLK Is Nothing Then
          Return Nothing
        Else
          Return InterestSource_InterestSourceLK.InterestSourceDsc
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' When UserGetLabelDsc returns True, the text it left in l is used. Otherwise the label comes
  ''' from the text table under "InterestSourceDsc", with "Interest Source" as the fallback.
  ''' </summary>
  Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
    Get
      Dim l As String = ""
      If MyBase.UserGetLabelDsc("InterestSource_InterestSourceDsc", l) = False Then
        l = EnsembleViewModel.GetTextString("InterestSourceDsc", "Interest Source")
      End If
      Return l
    End Get
  End Property

  ''' <summary>
  ''' This follows the same No/Yes/UseDefault rules. In AddUnlinked mode, UseDefault hides the field
  ''' when the description is empty. In VB, a Nothing string equals "", so an unresolved lookup also
  ''' hides it.
  ''' </summary>
  Public ReadOnly Property InterestSource_InterestSourceDsc_Visible() As Boolean
    Get
      Dim var As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
      Select Case var
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.AddUnlinked Then
            'Insert code to run when view mode is Add (unlinked) e.g.omit from drop down list. 
            If InterestSource_InterestSourceDsc = "" Then
              Return False
            End If
          Else
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' An unresolved lookup, or design mode, reports False, not archived.
  ''' </summary>
  <VSEditor("tblInterestSource", "Archive")>
  Public ReadOnly Property InterestSource_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If InterestSource_InterestSourceLK Is Nothing Then
          Return False
        Else
          Return InterestSource_InterestSourceLK.Archive
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' The label override works as for the description label, falling back to the shared "Archive"
  ''' text key.
  ''' </summary>
  Public ReadOnly Property InterestSource_Archive_Label As String
    Get
      Dim l As String = ""
      If MyBase.UserGetLabelDsc("InterestSource_Archive", l) = False Then
        l = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return l
    End Get
  End Property

  ''' <summary>
  ''' In AddUnlinked mode UseDefault adds no rule, so the flag stays visible whether or not the
  ''' lookup resolves.
  ''' </summary>
  Public ReadOnly Property InterestSource_Archive_Visible() As Boolean
    Get
      Dim var As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("InterestSource_Archive")
      Select Case var
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.AddUnlinked Then
            'Insert code to run when view mode is Add (unlinked) e.g.omit from drop down list. 
          Else
          End If
          Return True
      End Select
    End Get
  End Property

#End Region
#Region "AdditionalInformationFormLK"
  ''' <summary>
  ''' This follows the interest source pattern but is keyed by AdditionalInformationForm. It
  ''' searches the TortenixFormLK lists and caches the match in
  ''' m_AdditionalInformationForm_TortenixFormLK. An exact TortenixFormViewModel parent card
  ''' short-circuits the search.
  ''' </summary>
  Public Property AdditionalInformationForm_TortenixFormLK() As LKTortenixFormViewModel
    Get
      If AdditionalInformationForm IsNot Nothing Then

        ' Only an exact TortenixFormViewModel type matches, and its row is returned without
        ' comparing IDs.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
          Return Nothing
        Else 'Neither the Parent Collection or view cache
          Dim fetchNeeded As Boolean
          'See if it is already cached in the parent collection
          If m_AdditionalInformationForm_TortenixFormLK Is Nothing Then
            'Fetching needed, the tortenixform record could not be found in the cache
            fetchNeeded = True
          Else
            ' The key is non-null here, so an ID mismatch always forces a fresh scan.
            If m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
              fetchNeeded = True
            End If
          End If
          If fetchNeeded Then
            ' The cache is cleared first so that an unmatched key returns Nothing, not the
            ' previous form's row.
            m_AdditionalInformationForm_TortenixFormLK = Nothing
            If ParentCollection Is Nothing Then
              For Each l In TortenixFormLK
                If l.ID = AdditionalInformationForm Then
                  m_AdditionalInformationForm_TortenixFormLK = l
                  Exit For
                End If
              Next
            Else
              For Each l In ParentCollection.TortenixFormLK
                If l.ID = AdditionalInformationForm Then
                  m_AdditionalInformationForm_TortenixFormLK = l
                  Exit For
                End If
              Next
            End If
          End If
          Return m_AdditionalInformationForm_TortenixFormLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As LKTortenixFormViewModel)
      ' The Is Nothing clause lets the first assignment fill an empty key, because a nullable
      ' comparison with Nothing is not True. Assigning Nothing only clears the cache.
      m_AdditionalInformationForm_TortenixFormLK = value
      If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse AdditionalInformationForm Is Nothing) Then
        AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          MyBase.Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Both the display name and the description below return Nothing when the form key is unset or
  ''' has no matching row.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        If AdditionalInformationForm_TortenixFormLK Is Nothing Then
          Return Nothing
        Else
          Return AdditionalInformationForm_TortenixFormLK.DisplayName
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
        If AdditionalInformationForm_TortenixFormLK Is Nothing Then
          Return Nothing
        Else
          Return AdditionalInformationForm_TortenixFormLK.TortenixFormDsc
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' A label override from UserGetLabelDsc wins; otherwise the "TortenixFormDsc" text key with a
  ''' fallback is used.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
    Get
      Dim l As String = ""
      If MyBase.UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", l) = False Then
        l = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
      End If
      Return l
    End Get
  End Property

  ''' <summary>
  ''' UseDefault in AddUnlinked mode hides the description when it is empty or unresolved, since a
  ''' Nothing string compares equal to "".
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible() As Boolean
    Get
      Dim var As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
      Select Case var
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.AddUnlinked Then
            'Insert code to run when view mode is Add (unlinked) e.g.omit from drop down list. 
            If AdditionalInformationForm_TortenixFormDsc = "" Then
              Return False
            End If
          Else
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Read-only. The text comes straight from the resolved form row, and design mode returns a
  ''' placeholder instead.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TortenixFormCSS Value)"
      Else
        If AdditionalInformationForm_TortenixFormLK Is Nothing Then
          Return Nothing
        Else
          Return AdditionalInformationForm_TortenixFormLK.TortenixFormCSS
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label As String
    Get
      Dim l As String = ""
      If MyBase.UserGetLabelDsc("AdditionalInformationForm_TortenixFormCSS", l) = False Then
        l = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      End If
      Return l
    End Get
  End Property

  ''' <summary>
  ''' UseDefault in AddUnlinked mode hides the CSS field when the form has no CSS text or the lookup
  ''' does not resolve.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible() As Boolean
    Get
      Dim var As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormCSS")
      Select Case var
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.AddUnlinked Then
            'Insert code to run when view mode is Add (unlinked) e.g.omit from drop down list. 
            If AdditionalInformationForm_TortenixFormCSS = "" Then
              Return False
            End If
          Else
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns False when no form row resolves, so an unresolved form is not reported as archived.
  ''' </summary>
  <VSEditor("tblTortenixForm", "Archive")>
  Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If AdditionalInformationForm_TortenixFormLK Is Nothing Then
          Return False
        Else
          Return AdditionalInformationForm_TortenixFormLK.Archive
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
    Get
      Dim l As String = ""
      If MyBase.UserGetLabelDsc("AdditionalInformationForm_Archive", l) = False Then
        l = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return l
    End Get
  End Property

  ''' <summary>
  ''' UseDefault is visible in every mode because the AddUnlinked branch adds no condition.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_Archive_Visible() As Boolean
    Get
      Dim var As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("AdditionalInformationForm_Archive")
      Select Case var
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.AddUnlinked Then
            'Insert code to run when view mode is Add (unlinked) e.g.omit from drop down list. 
          Else
          End If
          Return True
      End Select
    End Get
  End Property

#End Region
#Region "LeaveReasonLK"
  ''' <summary>
  ''' This follows the same pattern keyed by LeaveReason, caching in m_LeaveReason_LeaveReasonLK.
  ''' ActivityLeaveReason changes LeaveReason without touching this cache, but the next read sees
  ''' the ID mismatch and rescans.
  ''' </summary>
  Public Property LeaveReason_LeaveReasonLK() As LKLeaveReasonViewModel
    Get
      If LeaveReason IsNot Nothing Then

        ' An exact LeaveReasonViewModel parent card supplies its own row, bypassing the key
        ' comparison.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(LeaveReasonViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then
          Return Nothing
        Else 'Neither the Parent Collection or view cache
          Dim fetchNeeded As Boolean
          'See if it is already cached in the parent collection
          If m_LeaveReason_LeaveReasonLK Is Nothing Then
            'Fetching needed, the leavereason record could not be found in the cache
            fetchNeeded = True
          Else
            ' LeaveReason is non-null inside this branch, so the comparison decides cleanly
            ' whether to rescan.
            If m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then
              fetchNeeded = True
            End If
          End If
          If fetchNeeded Then
            ' The cache is cleared before scanning so that a key with no matching row yields
            ' Nothing.
            m_LeaveReason_LeaveReasonLK = Nothing
            If ParentCollection Is Nothing Then
              For Each l In LeaveReasonLK
                If l.ID = LeaveReason Then
                  m_LeaveReason_LeaveReasonLK = l
                  Exit For
                End If
              Next
            Else
              For Each l In ParentCollection.LeaveReasonLK
                If l.ID = LeaveReason Then
                  m_LeaveReason_LeaveReasonLK = l
                  Exit For
                End If
              Next
            End If
          End If
          Return m_LeaveReason_LeaveReasonLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As LKLeaveReasonViewModel)
      ' A new row is cached and its ID copied into LeaveReason when the two differ or the key is
      ' empty. The change is then flagged on the collection when attached, or on the item
      ' otherwise.
      m_LeaveReason_LeaveReasonLK = value
      If m_LeaveReason_LeaveReasonLK IsNot Nothing AndAlso (LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse LeaveReason Is Nothing) Then
        LeaveReason = m_LeaveReason_LeaveReasonLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          MyBase.Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' This display name and the description below go through the lookup getter and return Nothing
  ''' when the leave reason cannot be resolved.
  ''' </summary>
  Public ReadOnly Property LeaveReason_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        If LeaveReason_LeaveReasonLK Is Nothing Then
          Return Nothing
        Else
          Return LeaveReason_LeaveReasonLK.DisplayName
        End If
      End If
    End Get
  End Property

  <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
  Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LeaveReasonDsc Value)"
      Else
        If LeaveReason_LeaveReasonLK Is Nothing Then
          Return Nothing
        Else
          Return LeaveReason_LeaveReasonLK.LeaveReasonDsc
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' A label override from UserGetLabelDsc wins; otherwise the "LeaveReasonDsc" text key with a
  ''' fallback is used.
  ''' </summary>
  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
    Get
      Dim l As String = ""
      If MyBase.UserGetLabelDsc("LeaveReason_LeaveReasonDsc", l) = False Then
        l = EnsembleViewModel.GetTextString("LeaveReasonDsc", "Leave Reason")
      End If
      Return l
    End Get
  End Property

  ''' <summary>
  ''' UseDefault in AddUnlinked mode hides the description when it is empty or the lookup is
  ''' unresolved.
  ''' </summary>
  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible() As Boolean
    Get
      Dim var As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
      Select Case var
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.AddUnlinked Then
            'Insert code to run when view mode is Add (unlinked) e.g.omit from drop down list. 
            If LeaveReason_LeaveReasonDsc = "" Then
              Return False
            End If
          Else
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns False when the leave reason does not resolve, and also in design mode.
  ''' </summary>
  <VSEditor("tblLeaveReason", "Archive")>
  Public ReadOnly Property LeaveReason_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If LeaveReason_LeaveReasonLK Is Nothing Then
          Return False
        Else
          Return LeaveReason_LeaveReasonLK.Archive
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property LeaveReason_Archive_Label As String
    Get
      Dim l As String = ""
      If MyBase.UserGetLabelDsc("LeaveReason_Archive", l) = False Then
        l = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return l
    End Get
  End Property

  ''' <summary>
  ''' UseDefault is visible in every view mode for this flag.
  ''' </summary>
  Public ReadOnly Property LeaveReason_Archive_Visible() As Boolean
    Get
      Dim var As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("LeaveReason_Archive")
      Select Case var
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.AddUnlinked Then
            'Insert code to run when view mode is Add (unlinked) e.g.omit from drop down list. 
          Else
          End If
          Return True
      End Select
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Every read builds a new instance around a new empty collection and a blank
  ''' AuditionApplicantModel set through ItemModelBase. Bindings therefore never share state between
  ''' reads.
  ''' </summary>
  Public Shared ReadOnly Property AuditionApplicantViewModel_DesignMode As AuditionApplicantViewModel
    Get
      Dim tempAuditionApplicantViewModel As New AuditionApplicantViewModel(New AuditionApplicantViewModelCollection(), True)
      Dim tempAuditionApplicantModel As New AuditionApplicantModel()
      tempAuditionApplicantViewModel.ItemModelBase = tempAuditionApplicantModel
      Return tempAuditionApplicantViewModel
    End Get
  End Property

  ''' <summary>
  ''' The header text comes from the language table, falling back to "Subjects".
  ''' </summary>
  Public ReadOnly Property Subjects_Header As String
    Get
      Return Language.GetLanguageString("Subjects_Header", "Subjects")
    End Get
  End Property

  ''' <summary>
  ''' The applicant lookup row is preferred; without it the name comes from the pupil-linked fields.
  ''' LastName follows the same rule.
  ''' </summary>
  Public Overrides ReadOnly Property FirstName As String
    Get
      If LKAuditionApplicantViewModel Is Nothing Then
        Return PupilID_FirstName
      Else
        Return LKAuditionApplicantViewModel.FirstName
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property LastName As String
    Get
      If LKAuditionApplicantViewModel Is Nothing Then
        Return PupilID_LastName
      Else
        Return LKAuditionApplicantViewModel.LastName
      End If
    End Get
  End Property

  ''' <summary>
  ''' Without a lookup row, the value comes from the current row of the invoice collection. When
  ''' that is also missing, Nothing is returned, which VB converts to 0 for a Decimal.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityTransValue As Decimal
    Get
      If LKAuditionApplicantViewModel Is Nothing Then
        If DLInvoiceViewModelCollection IsNot Nothing AndAlso DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing Then
          Return DLInvoiceViewModelCollection.CurrentListViewModel.TransValue
        Else
          Return Nothing
        End If
      Else
        Return LKAuditionApplicantViewModel.TransValue
      End If
    End Get
  End Property

  ''' <summary>
  ''' The balance is computed as TransValue minus PaidValue from the same source the transaction
  ''' value uses. Example: TransValue 120 and PaidValue 45 give 75. With no lookup row and no
  ''' current invoice row the result is 0.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityBalance As Decimal
    Get
      If LKAuditionApplicantViewModel Is Nothing Then
        If DLInvoiceViewModelCollection IsNot Nothing AndAlso DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing Then
          Return DLInvoiceViewModelCollection.CurrentListViewModel.TransValue - DLInvoiceViewModelCollection.CurrentListViewModel.PaidValue
        Else
          Return Nothing
        End If
      Else
        Return LKAuditionApplicantViewModel.TransValue - LKAuditionApplicantViewModel.PaidValue
      End If
    End Get
  End Property

  ''' <summary>
  ''' The item's own ApplicationDateTime is the fallback when no lookup row is present.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityDate As Date?
    Get
      If LKAuditionApplicantViewModel Is Nothing Then
        Return ApplicationDateTime
      Else
        Return LKAuditionApplicantViewModel.ApplicationDateTime
      End If
    End Get
  End Property

  ''' <summary>
  ''' This branches on ItemModel, not on the lookup row. With no item model the formatted status is
  ''' read from LKAuditionApplicantViewModel; otherwise it comes from the item's own
  ''' Status_Formatted.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityStatusDsc As String
    Get
      If ItemModel Is Nothing Then
        Return LKAuditionApplicantViewModel.Status_Formatted
      Else
        Return Status_Formatted
      End If

    End Get
  End Property

  ''' <summary>
  ''' When the parent collection belongs to an audition view this is empty, since the audition is
  ''' already the context. Otherwise the audition's name comes from the lookup row or the item's
  ''' display name.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityDsc As String
    Get
      If ParentCollection.ParentViewIsAudition Then
        Return ""
      Else
        If LKAuditionApplicantViewModel Is Nothing Then
          Return Audition_DisplayName
        Else
          Return LKAuditionApplicantViewModel.AuditionDsc
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' The type label is a language-table string, falling back to "Audition".
  ''' </summary>
  Public Overrides ReadOnly Property ActivityType As String
    Get
      Return Language.GetLanguageString("Audition", "Audition")
    End Get
  End Property

  ''' <summary>
  ''' This uses the same ItemModel switch as the status description: with no item model the
  ''' reference comes from the lookup row.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityRef As String
    Get
      If ItemModel Is Nothing Then
        Return LKAuditionApplicantViewModel.ApplicationRef
      Else
        Return ApplicationRef
      End If
    End Get
  End Property

  ''' <summary>
  ''' The category is a constant, so every applicant reports as the Audition category.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
    Get
      Return ServiceTypeModel.ServiceTypeCategoryEnum.Audition
    End Get
  End Property

  ''' <summary>
  ''' Unlike most members here, this reads only from LKAuditionApplicantViewModel, with no fallback
  ''' to the item's own fields.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityServiceType As Guid
    Get
      Return LKAuditionApplicantViewModel.ServiceType
    End Get
  End Property

  ''' <summary>
  ''' This and the debtor, booker, entry and invoice members below pass the applicant's own fields
  ''' straight through to the activity contract.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityPupilID As Guid
    Get
      Return PupilID
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor As Guid?
    Get
      Return Debtor
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Individual As Boolean
    Get
      Return Debtor_Individual
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Title As String
    Get
      Return Debtor_Title
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_FirstName As String
    Get
      Return Debtor_FirstName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_LastName As String
    Get
      Return Debtor_LastName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_ContactName As String
    Get
      Return Debtor_ContactName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Email As String
    Get
      Return Debtor_Email
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityBooker As Guid?
    Get
      Return Booker
    End Get
  End Property

  ''' <summary>
  ''' The activity entry ID is the applicant's AuditionApplicant key.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityEntryID As Guid
    Get
      Return AuditionApplicant
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityInvoiceTransID As Guid?
    Get
      Return InvoiceTransID
    End Get
  End Property

  ''' <summary>
  ''' Always Nothing: this activity exposes no deposit invoice transaction.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityDepositInvoiceTransID As Guid?
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Only when ChangePropertyValue reports a change is the new status mirrored into the lookup
  ''' row's model, so both copies agree. ActivityStatusDsc is notified too, because its text derives
  ''' from the status.
  ''' </summary>
  Public Overrides Property ActivityStatus As String
    Get
      Return Status
    End Get
    Set(value As String)
      If MyBase.ChangePropertyValue(Status, value, "") Then
        LKAuditionApplicantViewModel.LKAuditionApplicantModel.Status = value
        MyBase.RaisePropertyChanged("ActivityStatus")
        MyBase.RaisePropertyChanged("ActivityStatusDsc")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The leave reason is written directly. The cached LeaveReason_LeaveReasonLK row is left alone
  ''' and re-resolved on its next read by the ID comparison.
  ''' </summary>
  Public Overrides Property ActivityLeaveReason As Guid?
    Get
      Return LeaveReason
    End Get
    Set(value As Guid?)
      If MyBase.ChangePropertyValue(LeaveReason, value, "") Then
        MyBase.RaisePropertyChanged("ActivityLeaveReason")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The change notification uses the activity-level property name, so bindings to
  ''' ActivityLeaveReasonInfo refresh.
  ''' </summary>
  Public Overrides Property ActivityLeaveReasonInfo As String
    Get
      Return LeaveReasonInfo
    End Get
    Set(value As String)
      If MyBase.ChangePropertyValue(LeaveReasonInfo, value, "") Then
        MyBase.RaisePropertyChanged("ActivityLeaveReasonInfo")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The finish date setter raises ActivityFinishDate only when ChangePropertyValue reports a
  ''' change.
  ''' </summary>
  Public Overrides Property ActivityFinishDate As Date?
    Get
      Return FinishDate
    End Get
    Set(value As Date?)
      If MyBase.ChangePropertyValue(FinishDate, value, "") Then
        MyBase.RaisePropertyChanged("ActivityFinishDate")
      End If
    End Set
  End Property


End Class
