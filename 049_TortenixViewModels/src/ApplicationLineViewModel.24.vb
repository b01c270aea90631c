' Adds lookup-backed properties to an application line for four keys: Bursary1, Bursary2,
' MedicalInformationForm and ExamCentre. For each key, a lookup property turns the stored ID into
' a lookup view model. It prefers the parent record card when that card has the lookup's own type.
' Otherwise it searches the parent collection's list, or the item's own list when there is no
' parent collection, and caches the match in a backing field. Setting the lookup writes its ID
' back to the key and marks the parent collection or the item as modified. Descriptive, label and
' visibility properties re-read the lookup on every access, so a changed key shows up on the next
' read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class ApplicationLineViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Properties"

  ''' <summary>
  ''' Resolves Bursary1 to a bursary lookup. A null key returns Nothing and leaves the cache alone.
  ''' A BursaryViewModel parent card wins next, whatever Bursary1 holds. A list that exists but is
  ''' Nothing returns Nothing. Otherwise the cached lookup is reused while its ID still equals
  ''' Bursary1. For example, with the cache holding ID A and Bursary1 now B, the cache is cleared
  ''' and the list is searched for B. If no B is found, Nothing is returned, and the next read
  ''' searches again.
  ''' </summary>
  Public Property Bursary1_BursaryLK As LKBursaryViewModel
    Get
      If Not Bursary1 Is Nothing Then
        ' GetType Is GetType(...) is an exact type test, so a card of a type derived from
        ' BursaryViewModel does not take this branch and falls through to the list search.
        If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(BursaryViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
        ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
          Return Nothing
        ElseIf m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
          ' Clearing first means a failed search leaves Nothing in the cache, never a lookup for
          ' an older key.
          m_Bursary1_BursaryLK = Nothing
          If Not ParentCollection Is Nothing Then
            ' The first entry with a matching ID wins, so duplicate IDs in the list resolve to the
            ' earliest one.
            For Each lk As LKBursaryViewModel In ParentCollection.BursaryLK
              If lk.ID = Bursary1 Then
                m_Bursary1_BursaryLK = lk
                Exit For
              End If
            Next
          Else
            For Each lk As LKBursaryViewModel In BursaryLK
              If lk.ID = Bursary1 Then
                m_Bursary1_BursaryLK = lk
                Exit For
              End If
            Next
          End If
        End If
        Return m_Bursary1_BursaryLK
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKBursaryViewModel)
      ' The cache is overwritten even with Nothing, but Nothing leaves Bursary1 unchanged, so the
      ' next read resolves the old key again from the list.
      m_Bursary1_BursaryLK = value
      ' Assigning a lookup whose ID already equals Bursary1 marks nothing modified. The explicit
      ' Is Nothing test makes sure an unset key is always filled in and flagged.
      If Not m_Bursary1_BursaryLK Is Nothing AndAlso (Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Bursary1 Is Nothing) Then
        Bursary1 = m_Bursary1_BursaryLK.ID
        ' Attached decides where the change is recorded: on the parent collection when attached,
        ' otherwise on this item alone.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Design mode gets a fixed placeholder so designers render without data. At run time, Nothing
  ''' means the key is unset or did not resolve.
  ''' </summary>
  Public ReadOnly Property Bursary1_DisplayName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
      If Me.Bursary1_BursaryLK Is Nothing Then
        Return Nothing
      Else
        Return Me.Bursary1_BursaryLK.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' The attribute ties this value to the BursaryDsc column of tblBursary with a 50-character
  ''' limit. The value itself is read from the resolved lookup, not stored on the line.
  ''' </summary>
  <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
  Public ReadOnly Property Bursary1_BursaryDsc As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(BursaryDsc Value)"
      If Me.Bursary1_BursaryLK Is Nothing Then
        Return Nothing
      Else
        Return Me.Bursary1_BursaryLK.BursaryDsc
      End If
    End Get
  End Property

  ''' <summary>
  ''' A user-code hook may supply the label through the ByRef result. Only when it returns False is
  ''' the localized text for "BursaryDsc" used, with "Bursary" as its fallback.
  ''' </summary>
  Public ReadOnly Property Bursary1_BursaryDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Bursary1_BursaryDsc), result) = False Then
        result = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' DoNotCheck hides, and CheckUserCode shows. The third mode shows in edit modes but hides in
  ''' view mode when the description is empty. An unresolved lookup gives Nothing, and Nothing = ""
  ''' is True for VB strings, so an unset bursary is hidden in view mode too.
  ''' </summary>
  Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Bursary1_BursaryDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If Bursary1_BursaryDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      ' Any visibility value not matched above hides the field.
      Return False
    End Get
  End Property
  ''' <summary>
  ''' An unresolved lookup reads as False, the same as a bursary that is not archived.
  ''' </summary>
  <VSEditor("tblBursary", "Archive")>
  Public ReadOnly Property Bursary1_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then Return False
      If Me.Bursary1_BursaryLK Is Nothing Then
        Return False
      Else
        Return Me.Bursary1_BursaryLK.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property Bursary1_Archive_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Bursary1_Archive), result) = False Then
        result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Under the view-mode-dependent setting both branches return True, so the archive flag shows
  ''' whenever that setting applies, regardless of ViewMode.
  ''' </summary>
  Public ReadOnly Property Bursary1_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Bursary1_Archive))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Same resolution as Bursary1_BursaryLK but keyed on Bursary2, with its own cache and the same
  ''' bursary list. A BursaryViewModel parent card therefore supplies one lookup to both Bursary1
  ''' and Bursary2, whatever their IDs.
  ''' </summary>
  Public Property Bursary2_BursaryLK As LKBursaryViewModel
    Get
      If Not Bursary2 Is Nothing Then
        If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(BursaryViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
        ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
          Return Nothing
        ElseIf m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
          m_Bursary2_BursaryLK = Nothing
          If Not ParentCollection Is Nothing Then
            For Each lk As LKBursaryViewModel In ParentCollection.BursaryLK
              If lk.ID = Bursary2 Then
                m_Bursary2_BursaryLK = lk
                Exit For
              End If
            Next
          Else
            For Each lk As LKBursaryViewModel In BursaryLK
              If lk.ID = Bursary2 Then
                m_Bursary2_BursaryLK = lk
                Exit For
              End If
            Next
          End If
        End If
        Return m_Bursary2_BursaryLK
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKBursaryViewModel)
      ' Mirrors the Bursary1 setter: only a non-null lookup with a different or missing Bursary2
      ' updates the key and sets a modified flag.
      m_Bursary2_BursaryLK = value
      If Not m_Bursary2_BursaryLK Is Nothing AndAlso (Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Bursary2 Is Nothing) Then
        Bursary2 = m_Bursary2_BursaryLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Placeholder in design mode. Otherwise the resolved bursary's DisplayName, or Nothing when
  ''' Bursary2 does not resolve.
  ''' </summary>
  Public ReadOnly Property Bursary2_DisplayName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
      If Me.Bursary2_BursaryLK Is Nothing Then
        Return Nothing
      Else
        Return Me.Bursary2_BursaryLK.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
  Public ReadOnly Property Bursary2_BursaryDsc As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(BursaryDsc Value)"
      If Me.Bursary2_BursaryLK Is Nothing Then
        Return Nothing
      Else
        Return Me.Bursary2_BursaryLK.BursaryDsc
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same label fallback chain as the first bursary, keyed on this property's own name so user code
  ''' can label the two bursaries differently.
  ''' </summary>
  Public ReadOnly Property Bursary2_BursaryDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Bursary2_BursaryDsc), result) = False Then
        result = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' In view mode an empty or unresolved second-bursary description hides the field, because
  ''' Nothing compares equal to "".
  ''' </summary>
  Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Bursary2_BursaryDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If Bursary2_BursaryDsc = "" Then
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
  ''' <summary>
  ''' Reads Archive from the second bursary's lookup, so False covers both "not archived" and "no
  ''' lookup".
  ''' </summary>
  <VSEditor("tblBursary", "Archive")>
  Public ReadOnly Property Bursary2_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then Return False
      If Me.Bursary2_BursaryLK Is Nothing Then
        Return False
      Else
        Return Me.Bursary2_BursaryLK.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property Bursary2_Archive_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Bursary2_Archive), result) = False Then
        result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Both ViewMode branches return True, so only DoNotCheck or an unmatched visibility value hides
  ''' this flag.
  ''' </summary>
  Public ReadOnly Property Bursary2_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Bursary2_Archive))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Resolves MedicalInformationForm against form lookups. A TortenixFormViewModel parent card
  ''' takes priority. After that come the parent collection's TortenixFormLK or the item's own list,
  ''' with a cache kept while its ID still matches the key.
  ''' </summary>
  Public Property MedicalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Get
      If Not MedicalInformationForm Is Nothing Then
        If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
        ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
          Return Nothing
        ElseIf m_MedicalInformationForm_TortenixFormLK Is Nothing OrElse m_MedicalInformationForm_TortenixFormLK.ID <> MedicalInformationForm Then
          m_MedicalInformationForm_TortenixFormLK = Nothing
          If Not ParentCollection Is Nothing Then
            For Each lk As LKTortenixFormViewModel In ParentCollection.TortenixFormLK
              If lk.ID = MedicalInformationForm Then
                m_MedicalInformationForm_TortenixFormLK = lk
                Exit For
              End If
            Next
          Else
            For Each lk As LKTortenixFormViewModel In TortenixFormLK
              If lk.ID = MedicalInformationForm Then
                m_MedicalInformationForm_TortenixFormLK = lk
                Exit For
              End If
            Next
          End If
        End If
        Return m_MedicalInformationForm_TortenixFormLK
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKTortenixFormViewModel)
      ' Writing a different form lookup updates MedicalInformationForm and flags the change on the
      ' collection or item, according to Attached.
      m_MedicalInformationForm_TortenixFormLK = value
      If Not m_MedicalInformationForm_TortenixFormLK Is Nothing AndAlso (MedicalInformationForm <> m_MedicalInformationForm_TortenixFormLK.ID OrElse MedicalInformationForm Is Nothing) Then
        MedicalInformationForm = m_MedicalInformationForm_TortenixFormLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Returns the form lookup's DisplayName, or Nothing when the key is unset or not found in the
  ''' list.
  ''' </summary>
  Public ReadOnly Property MedicalInformationForm_DisplayName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
      If Me.MedicalInformationForm_TortenixFormLK Is Nothing Then
        Return Nothing
      Else
        Return Me.MedicalInformationForm_TortenixFormLK.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' Form descriptions are bound to tblTortenixForm.TortenixFormDsc with a 100-character limit.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
  Public ReadOnly Property MedicalInformationForm_TortenixFormDsc As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(TortenixFormDsc Value)"
      If Me.MedicalInformationForm_TortenixFormLK Is Nothing Then
        Return Nothing
      Else
        Return Me.MedicalInformationForm_TortenixFormLK.TortenixFormDsc
      End If
    End Get
  End Property

  ''' <summary>
  ''' The user hook is tried first; otherwise the text for "TortenixFormDsc" is used, defaulting to
  ''' "Tortenix Form".
  ''' </summary>
  Public ReadOnly Property MedicalInformationForm_TortenixFormDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(MedicalInformationForm_TortenixFormDsc), result) = False Then
        result = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Hidden in view mode when the form description is empty or the form does not resolve; shown in
  ''' every other mode under the third visibility setting.
  ''' </summary>
  Public ReadOnly Property MedicalInformationForm_TortenixFormDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(MedicalInformationForm_TortenixFormDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If MedicalInformationForm_TortenixFormDsc = "" Then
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

  ''' <summary>
  ''' Exposes the form's CSS text, which is given a 10000-character editor limit, from the resolved
  ''' lookup, or Nothing when unresolved.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
  Public ReadOnly Property MedicalInformationForm_TortenixFormCSS As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(TortenixFormCSS Value)"
      If Me.MedicalInformationForm_TortenixFormLK Is Nothing Then
        Return Nothing
      Else
        Return Me.MedicalInformationForm_TortenixFormLK.TortenixFormCSS
      End If
    End Get
  End Property

  ''' <summary>
  ''' The same label fallback as the other fields, with "TortenixFormCSS" as the text key and
  ''' "Tortenix Form CSS" as its default.
  ''' </summary>
  Public ReadOnly Property MedicalInformationForm_TortenixFormCSS_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(MedicalInformationForm_TortenixFormCSS), result) = False Then
        result = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' An empty CSS string hides the field in view mode, so forms without styling show no CSS row.
  ''' </summary>
  Public ReadOnly Property MedicalInformationForm_TortenixFormCSS_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(MedicalInformationForm_TortenixFormCSS))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If MedicalInformationForm_TortenixFormCSS = "" Then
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
  ''' <summary>
  ''' False when the form lookup is missing, otherwise the lookup's own Archive flag.
  ''' </summary>
  <VSEditor("tblTortenixForm", "Archive")>
  Public ReadOnly Property MedicalInformationForm_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then Return False
      If Me.MedicalInformationForm_TortenixFormLK Is Nothing Then
        Return False
      Else
        Return Me.MedicalInformationForm_TortenixFormLK.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property MedicalInformationForm_Archive_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(MedicalInformationForm_Archive), result) = False Then
        result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Like the other archive flags, it stays visible in every ViewMode under the third visibility
  ''' setting.
  ''' </summary>
  Public ReadOnly Property MedicalInformationForm_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(MedicalInformationForm_Archive))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Resolves ExamCentre to an exam-board-centre lookup. An ExamBoardCentreViewModel parent card
  ''' comes first; then the parent collection's ExamBoardCentreLK or the item's own list, with the
  ''' cache refreshed whenever its ID differs from ExamCentre.
  ''' </summary>
  Public Property ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
    Get
      If Not ExamCentre Is Nothing Then
        If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardCentreViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, ExamBoardCentreViewModel).LKExamBoardCentreViewModel
        ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.ExamBoardCentreLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso ExamBoardCentreLK Is Nothing Then
          Return Nothing
        ElseIf m_ExamCentre_ExamBoardCentreLK Is Nothing OrElse m_ExamCentre_ExamBoardCentreLK.ID <> ExamCentre Then
          m_ExamCentre_ExamBoardCentreLK = Nothing
          If Not ParentCollection Is Nothing Then
            For Each lk As LKExamBoardCentreViewModel In ParentCollection.ExamBoardCentreLK
              If lk.ID = ExamCentre Then
                m_ExamCentre_ExamBoardCentreLK = lk
                Exit For
              End If
            Next
          Else
            For Each lk As LKExamBoardCentreViewModel In ExamBoardCentreLK
              If lk.ID = ExamCentre Then
                m_ExamCentre_ExamBoardCentreLK = lk
                Exit For
              End If
            Next
          End If
        End If
        Return m_ExamCentre_ExamBoardCentreLK
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKExamBoardCentreViewModel)
      ' A new centre lookup updates ExamCentre and sets the modified flag once. Setting the lookup
      ' that is already selected changes nothing.
      m_ExamCentre_ExamBoardCentreLK = value
      If Not m_ExamCentre_ExamBoardCentreLK Is Nothing AndAlso (ExamCentre <> m_ExamCentre_ExamBoardCentreLK.ID OrElse ExamCentre Is Nothing) Then
        ExamCentre = m_ExamCentre_ExamBoardCentreLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Placeholder in design mode, the centre's DisplayName when resolved, and Nothing otherwise.
  ''' </summary>
  Public ReadOnly Property ExamCentre_DisplayName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
      If Me.ExamCentre_ExamBoardCentreLK Is Nothing Then
        Return Nothing
      Else
        Return Me.ExamCentre_ExamBoardCentreLK.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' Bound to tblExamBoardCentre.ExamBoardCentreDsc with a 100-character limit.
  ''' </summary>
  <VSEditor("tblExamBoardCentre", "ExamBoardCentreDsc", MaxLength:=100)>
  Public ReadOnly Property ExamCentre_ExamBoardCentreDsc As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(ExamBoardCentreDsc Value)"
      If Me.ExamCentre_ExamBoardCentreLK Is Nothing Then
        Return Nothing
      Else
        Return Me.ExamCentre_ExamBoardCentreLK.ExamBoardCentreDsc
      End If
    End Get
  End Property

  ''' <summary>
  ''' The user hook's label wins; otherwise the text key "ExamBoardCentreDsc" is used, with "Exam
  ''' Board Centre" as the fallback.
  ''' </summary>
  Public ReadOnly Property ExamCentre_ExamBoardCentreDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(ExamCentre_ExamBoardCentreDsc), result) = False Then
        result = EnsembleViewModel.GetTextString("ExamBoardCentreDsc", "Exam Board Centre")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Hidden in view mode when the centre description is empty or unresolved, and shown in edit
  ''' modes.
  ''' </summary>
  Public ReadOnly Property ExamCentre_ExamBoardCentreDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ExamCentre_ExamBoardCentreDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If ExamCentre_ExamBoardCentreDsc = "" Then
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

  ''' <summary>
  ''' Exposes the centre's ExamBoard Guid. Because Guid is a structure, Return Nothing below yields
  ''' its default value rather than a null reference.
  ''' </summary>
  <VSEditor("tblExamBoardCentre", "ExamBoard")>
  Public ReadOnly Property ExamCentre_ExamBoard As Guid
    Get
      If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ExamCentre_ExamBoardCentreLK Is Nothing Then
        Return Nothing
      Else
        Return Me.ExamCentre_ExamBoardCentreLK.ExamBoard
      End If
    End Get
  End Property

  ''' <summary>
  ''' The same label fallback, using "ExamBoard" and "Exam Board".
  ''' </summary>
  Public ReadOnly Property ExamCentre_ExamBoard_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(ExamCentre_ExamBoard), result) = False Then
        result = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Both ViewMode branches return True, so the exam board field is never hidden for lack of a
  ''' value.
  ''' </summary>
  Public ReadOnly Property ExamCentre_ExamBoard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ExamCentre_ExamBoard))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Unlike the other visibility properties, this one has no Else branch. The third setting hides
  ''' the field only in view mode when InvoiceLineTransID_SourceID is Nothing, and falls through to
  ''' True in all other cases.
  ''' </summary>
  Public ReadOnly Property InvoiceLineTransID_SourceID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_SourceID))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCodeOtherwiseCheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If InvoiceLineTransID_SourceID Is Nothing Then
              Return False
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region 'Properties

End Class
