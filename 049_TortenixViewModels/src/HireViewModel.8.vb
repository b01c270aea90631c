Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.Models

Partial Public Class HireViewModel
  Inherits PupilActivityViewModel

  '*****************************************************************************************************
  '*** Related VM Field - Hirer ID - AnonymisedDate
  '*****************************************************************************************************

  Public ReadOnly Property HirerID_AnonymisedDate_Label As String
    Get
      Dim strLabel As String = ""
      ' When UserGetLabelDsc returns False, the text lookup is used instead. It is keyed by the
      ' bare field name, without the HirerID_ prefix used for the user lookup, and falls back to
      ' the English default.
      If Me.UserGetLabelDsc("HirerID_AnonymisedDate", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property HirerID_AnonymisedDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("HirerID_AnonymisedDate")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          ' Only ViewMode 0 hides an unset value. Every other view mode shows the field whatever
          ' it holds.
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' Only a missing date hides the field. Any value that is set shows it.
            If Me.HirerID_AnonymisedDate Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        ' Any visibility setting other than the three handled above hides the field.
        Case Else : Return False
      End Select
    End Get
  End Property

  '*****************************************************************************************************************************
  '****************** Bespoke Entity Properties not in the Model
  '*****************************************************************************************************************************

  ''' <summary>Related LK Pupil record for the PupilID.
  ''' When PupilID is set and the local record is not loaded or is different, a background load is started.
  ''' </summary>
  Public Property PupilID_PupilLK() As LKPupilViewModel
    Get
      ' The getter never waits for the related record. It returns whatever is cached, which can
      ' be Nothing or a record whose ID differs from PupilID. This check runs on every read, and
      ' every PupilID_ property below reads through here, so each of those reads can start
      ' another background task while the cached record still does not match.
      If Me.PupilID IsNot Nothing AndAlso (m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> Me.PupilID) Then
        'the Source VM property value is populated, but the local PupilID_PupilLK property value is not populated or different
        'so go and get the related VM
        Task.Run(Async Function()
                 End Function)
      End If
      ' The returned value can be Nothing even when PupilID is set, so every caller must handle
      ' Nothing.
      Return m_PupilID_PupilLK
    End Get
    Set(value As LKPupilViewModel)
      ' The field is stored before PupilID is compared. The comparison below therefore uses the
      ' new record, not the old one.
      m_PupilID_PupilLK = value
      ' PupilID is only rewritten, and the record only flagged as modified, when the assigned
      ' record's ID differs from PupilID. Assigning the same record again leaves both flags
      ' alone, and so does assigning Nothing. Clearing the cached record therefore never clears
      ' PupilID.
      If m_PupilID_PupilLK IsNot Nothing AndAlso (Me.PupilID Is Nothing OrElse m_PupilID_PupilLK.ID <> Me.PupilID) Then
        '  m_PupilID_PupilLK Is populated (but PupilID not defined, Or different from the PK of m_PupilID_PupilLK), change the property
        Me.PupilID = m_PupilID_PupilLK.ID
        ' Exactly one object is marked as modified. An attached record flags its collection, and
        ' any other record flags itself, so the change is picked up by whichever save path owns
        ' this record.
        If Me.Attached = True Then
          'This record is attached to a collection.
          'Set the ParentCollection Modified property to True
          'This will trigger the ParentContext as Modified to fire and the User will be prompted to save on navigation
          Me.ParentCollection.Modified = True
        Else
          'This record is a child of a parent record (e.g. supporting record on a popup Parent child popup form)
          'Set the Record Modified property True
          'This will trigger the Parent Record to save (when the popup is OK'd by the User)
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>Related LK table field (DisplayName) for the related LK record.</summary>
  Public ReadOnly Property PupilID_DisplayName() As String
    Get
      ' The design-mode return comes before any read of PupilID_PupilLK, so the designer shows a
      ' fixed placeholder and never runs the load check.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
      ' This reads the property, not the field, so the load check in the getter runs again on
      ' every call. The null test and the value read on the Else branch are two separate reads
      ' of that property.
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        ' DisplayName comes straight from the cached record, with no label or visibility logic
        ' of its own.
        Return PupilID_PupilLK.DisplayName
      End If
    End Get
  End Property

  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - PupilNo
  '*****************************************************************************************************

  ''' <summary>Related LK table field (PupilNo) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "PupilNo")>
  Public ReadOnly Property PupilID_PupilNo() As Integer
    Get
      ' Design mode returns 1 so the designer shows a number without reading the related record.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return 1
      If PupilID_PupilLK Is Nothing Then
        ' Returning Nothing from an Integer property yields 0, so an unloaded pupil record reads
        ' as pupil number 0.
        Return Nothing
      Else
        ' PupilNo is read from the same cached record as every other PupilID_ field. All of
        ' these fields change together when the cache is replaced.
        Return PupilID_PupilLK.PupilNo
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_PupilNo_Label As String
    Get
      Dim strLabel As String = ""
      ' The user label is keyed by the full property name PupilID_PupilNo, while the shared text
      ' lookup uses only PupilNo. Renaming either key changes which label is found.
      If Me.UserGetLabelDsc("PupilID_PupilNo", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_PupilNo_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_PupilNo")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' Comparing an Integer with Nothing tests for 0. A real pupil number of 0 hides this
            ' field in the same way as an unloaded record.
            If Me.PupilID_PupilNo = Nothing Then Return False
            Return True
          Else
            Return True
          End If
        ' Unhandled visibility settings hide the field rather than show it.
        Case Else : Return False
      End Select
    End Get
  End Property

  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - LastName
  '*****************************************************************************************************

  ''' <summary>Related LK table field (LastName) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property PupilID_LastName() As String
    Get
      ' This placeholder appears only in the designer. At run time the value comes from the
      ' cached pupil record, or Nothing.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(LastName Value)"
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        ' The result can be Nothing here if the cached record holds no last name.
        Return PupilID_PupilLK.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_LastName_Label As String
    Get
      Dim strLabel As String = ""
      ' The shared text key omits the PupilID_ prefix, so it can be reused for last names shown
      ' under other related fields.
      If Me.UserGetLabelDsc("PupilID_LastName", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("LastName", "Last Name")
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property PupilID_LastName_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_LastName")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' The VB = operator treats Nothing and "" as equal for strings. An unloaded pupil
            ' record and an empty last name both hide the field.
            If Me.PupilID_LastName = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - DietaryNeeds
  '*****************************************************************************************************

  ''' <summary>Related LK table field (DietaryNeeds) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
  Public ReadOnly Property PupilID_DietaryNeeds() As String
    Get
      ' Design-mode text is fixed, so the designer never starts a load of the pupil record.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(DietaryNeeds Value)"
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        ' No length limit is applied here. The MaxLength in the attribute is only editor
        ' metadata.
        Return PupilID_PupilLK.DietaryNeeds
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_DietaryNeeds_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_DietaryNeeds", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_DietaryNeeds_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_DietaryNeeds")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' The comparison with "" also matches Nothing, so the field hides while the related
            ' record is not loaded.
            If Me.PupilID_DietaryNeeds = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - MedicalNotes
  '*****************************************************************************************************

  ''' <summary>Related LK table field (MedicalNotes) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalNotes() As String
    Get
      ' Design-mode text is fixed, so the designer never starts a load of the pupil record.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(MedicalNotes Value)"
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        ' The notes are returned as stored, without formatting.
        Return PupilID_PupilLK.MedicalNotes
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalNotes_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_MedicalNotes", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalNotes_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_MedicalNotes")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' Both empty notes and an unloaded pupil record hide the field, because = treats
            ' Nothing as "".
            If Me.PupilID_MedicalNotes = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - MedicalInformationXML
  '*****************************************************************************************************

  ''' <summary>Related LK table field (MedicalInformationXML) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalInformationXML() As String
    Get
      ' Design-mode text is fixed, so the designer never starts a load of the pupil record.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(MedicalInformationXML Value)"
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        ' The raw XML is returned here. Use the _Formatted property for display text.
        Return PupilID_PupilLK.MedicalInformationXML
      End If
    End Get
  End Property

  ''' <summary>
  ''' This is the display text for the medical information XML. A user hook can supply it, and
  ''' otherwise it comes from the shared XML formatter.
  ''' </summary>
  Public ReadOnly Property PupilID_MedicalInformationXML_Formatted() As String
    Get
      Dim strFormatted As String = ""
      ' CoreFunctions.FormatXMLContent is only called when the user hook returns False. While
      ' the pupil record is not loaded it receives Nothing.
      If Me.UserGetFormattedValue("PupilID_MedicalInformationXML", strFormatted) = False Then strFormatted = CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
      Return strFormatted
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_MedicalInformationXML", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalInformationXML_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_MedicalInformationXML")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' This tests the raw XML, not the formatted text. The field hides when the XML is
            ' empty or the record is not loaded.
            If Me.PupilID_MedicalInformationXML = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - UPID
  '*****************************************************************************************************

  ''' <summary>Related LK table field (UPID) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "UPID", MaxLength:=50)>
  Public ReadOnly Property PupilID_UPID() As String
    Get
      ' Design-mode text is fixed, so the designer never starts a load of the pupil record.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(UPID Value)"
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        ' UPID is returned as stored, with no trimming or validation.
        Return PupilID_PupilLK.UPID
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_UPID_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_UPID", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("UPID", "UPID")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_UPID_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_UPID")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' An unloaded record gives Nothing, which = treats as "", so the field hides.
            If Me.PupilID_UPID = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - FreeSchoolMeals
  '*****************************************************************************************************

  ''' <summary>Related LK table field (FreeSchoolMeals) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "FreeSchoolMeals")>
  Public ReadOnly Property PupilID_FreeSchoolMeals() As Boolean
    Get
      ' Design mode shows False for this flag without touching the related record.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return False
      If PupilID_PupilLK Is Nothing Then
        ' Returning Nothing from a Boolean property yields False. An unloaded record cannot be
        ' told apart from a pupil who is not on free school meals.
        Return Nothing
      Else
        Return PupilID_PupilLK.FreeSchoolMeals
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_FreeSchoolMeals", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_FreeSchoolMeals_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          ' A Boolean always holds a value, so HideWhenValueNotSet shows this field in ViewMode
          ' 0 as well as in every other mode.
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - SEN
  '*****************************************************************************************************

  ''' <summary>Related LK table field (SEN) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "SEN", MaxLength:=4)>
  Public ReadOnly Property PupilID_SEN() As String
    Get
      ' This placeholder is longer than the MaxLength of 4 declared above. It is only returned
      ' in design mode.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(SEN Value)"
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        ' SEN is returned as stored, with no check against the declared MaxLength.
        Return PupilID_PupilLK.SEN
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_SEN_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_SEN", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("SEN", "SEN")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_SEN_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_SEN")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' Nothing and "" both hide the field.
            If Me.PupilID_SEN = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - LookedAfterChild
  '*****************************************************************************************************

  ''' <summary>Related LK table field (LookedAfterChild) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "LookedAfterChild")>
  Public ReadOnly Property PupilID_LookedAfterChild() As Boolean
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return False
      If PupilID_PupilLK Is Nothing Then
        ' Nothing here becomes False, the same value as a pupil whose looked-after flag is
        ' unset.
        Return Nothing
      Else
        Return PupilID_PupilLK.LookedAfterChild
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_LookedAfterChild_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_LookedAfterChild", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_LookedAfterChild_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_LookedAfterChild")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          ' The field is a Boolean, so there is never an unset value to hide, and both branches
          ' show it.
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - Adult
  '*****************************************************************************************************

  ''' <summary>Related LK table field (Adult) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "Adult")>
  Public ReadOnly Property PupilID_Adult() As Boolean
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return False
      If PupilID_PupilLK Is Nothing Then
        ' Nothing here becomes False, so an unloaded record reads as not adult.
        Return Nothing
      Else
        Return PupilID_PupilLK.Adult
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Adult_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_Adult", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Adult", "Adult")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Adult_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Adult")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          ' This behaves like AlwaysShow, because a Boolean always holds a value.
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - DisabilityNote
  '*****************************************************************************************************

  ''' <summary>Related LK table field (DisabilityNote) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
  Public ReadOnly Property PupilID_DisabilityNote() As String
    Get
      ' Design-mode text is fixed, so the designer never starts a load of the pupil record.
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(DisabilityNote Value)"
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        Return PupilID_PupilLK.DisabilityNote
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_DisabilityNote_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_DisabilityNote", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_DisabilityNote_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_DisabilityNote")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' Nothing and "" both hide the field.
            If Me.PupilID_DisabilityNote = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - Disability1
  '*****************************************************************************************************

  ''' <summary>Related LK table field (Disability1) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "Disability1")>
  Public ReadOnly Property PupilID_Disability1() As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        ' The nullable value passes through unchanged. When no record is loaded the result is
        ' Nothing rather than a default Guid.
        Return PupilID_PupilLK.Disability1
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability1_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_Disability1", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability1_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Disability1")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' The value is nullable, so Nothing covers both an unloaded record and a pupil with
            ' no value in this slot.
            If Me.PupilID_Disability1 Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - Disability2
  '*****************************************************************************************************

  ''' <summary>Related LK table field (Disability2) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "Disability2")>
  Public ReadOnly Property PupilID_Disability2() As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        Return PupilID_PupilLK.Disability2
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability2_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_Disability2", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability2_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Disability2")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            ' Is Nothing is true for an unloaded record as well as for an empty slot.
            If Me.PupilID_Disability2 Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - Disability3
  '*****************************************************************************************************

  ''' <summary>Related LK table field (Disability3) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "Disability3")>
  Public ReadOnly Property PupilID_Disability3() As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        Return PupilID_PupilLK.Disability3
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability3_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_Disability3", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability3_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Disability3")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            If Me.PupilID_Disability3 Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - Disability4
  '*****************************************************************************************************

  ''' <summary>Related LK table field (Disability4) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "Disability4")>
  Public ReadOnly Property PupilID_Disability4() As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        Return PupilID_PupilLK.Disability4
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability4_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_Disability4", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability4_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Disability4")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            If Me.PupilID_Disability4 Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - Disability5
  '*****************************************************************************************************

  ''' <summary>Related LK table field (Disability5) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "Disability5")>
  Public ReadOnly Property PupilID_Disability5() As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        Return PupilID_PupilLK.Disability5
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability5_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_Disability5", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability5_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Disability5")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            If Me.PupilID_Disability5 Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - Disability6
  '*****************************************************************************************************

  ''' <summary>Related LK table field (Disability6) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "Disability6")>
  Public ReadOnly Property PupilID_Disability6() As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        Return PupilID_PupilLK.Disability6
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability6_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_Disability6", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability6_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Disability6")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            If Me.PupilID_Disability6 Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - Disability7
  '*****************************************************************************************************

  ''' <summary>Related LK table field (Disability7) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "Disability7")>
  Public ReadOnly Property PupilID_Disability7() As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        Return PupilID_PupilLK.Disability7
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability7_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_Disability7", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability7_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Disability7")
        Case CheckVisibilityEnum.Alwayshide : Return False
        Case CheckVisibilityEnum.AlwaysShow : Return True
        Case CheckVisibilityEnum.HideWhenValueNotSet
          If Me.ViewMode = 0 Then 'This VisibleWhen. property is only used in the Edit VM
            If Me.PupilID_Disability7 Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '*****************************************************************************************************
  '*** Related LK VM Field - Pupil ID - Disability8
  '*****************************************************************************************************

  ''' <summary>Related LK table field (Disability8) from the related LK record.</summary>
  <Tortenix.Core.VSEditor("tblPupil", "Disability8")>
  Public ReadOnly Property PupilID_Disability8() As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If PupilID_PupilLK Is Nothing Then
        Return Nothing
      Else
        Return PupilID_PupilLK.Disability8
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability8_Label As String
    Get
      Dim strLabel As String = ""
      If Me.UserGetLabelDsc("PupilID_Disability8", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
      Return strLabel
    End Get
  End Property

End Class
