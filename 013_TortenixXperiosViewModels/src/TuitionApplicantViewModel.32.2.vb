Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "Fields"

#Region "ProspectusItemLK Fields"

  ''' <summary>
  ''' Visibility rule shared by every field here: user code answering No or Yes wins outright.
  ''' UseStandard hides an empty value only in View mode and shows the field in every other mode.
  ''' Any other answer hides the field.
  ''' </summary>
  Public ReadOnly Property ProspectusItem_HireInfoFormDsc_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("ProspectusItem_HireInfoFormDsc")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          ' Outside View mode the field shows even when it holds nothing.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic, Nothing = "" is True, so a missing description is treated the
            ' same as a blank one and hides the field.
            If ProspectusItem_HireInfoFormDsc = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        ' Any answer other than No, Yes or UseStandard hides the field rather than showing it.
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  ''' <summary>
  ''' Binds the editor to tblActivityPlan.ActivityPlanDsc and caps input at 100 characters,
  ''' matching the trailing size note.
  ''' </summary>
  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
  Public ReadOnly Property ProspectusItem_ActivityPlanDsc As String '100
    Get
      ' No data is loaded in the designer, so a placeholder string marks where the value will
      ' appear.
      If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
      ' Reads Nothing until the prospectus item lookup is set.
      Return ProspectusItem_ProspectusItemLK?.ActivityPlanDsc
    End Get
  End Property

  Public ReadOnly Property ProspectusItem_ActivityPlanDsc_Label As String
    Get
      Dim hLabelDsc = ""
      ' A label supplied by user code wins. Otherwise the translated string for the column key
      ' is used, with the English text as the fallback when no translation exists.
      If UserGetLabelDsc("ProspectusItem_ActivityPlanDsc", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same rule as the hire info field, keyed on ProspectusItem_ActivityPlanDsc.
  ''' </summary>
  Public ReadOnly Property ProspectusItem_ActivityPlanDsc_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("ProspectusItem_ActivityPlanDsc")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ProspectusItem_ActivityPlanDsc = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

#End Region

#Region "PupilLK Fields"

  ''' <summary>
  ''' Lets a caller wait for the pupil lookup instead of depending on the background load that the
  ''' getter starts.
  ''' </summary>
  Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
    Await EnsureLKLoadedAsync(PupilID_PupilLK, ParentContext, AddressOf PupilID_PupilLK_LoadAsync)
  End Function

  Public Property PupilID_PupilLK As LKPupilViewModel
    Get

      ' Reading the property starts a background load when the cache is empty or belongs to
      ' another pupil. It does not wait for that load: the current cache is returned at once,
      ' which can be Nothing or the previous pupil. Every read made before the load completes
      ' starts another Task.Run.
      If PupilID.HasValue = True Then
        If m_PupilID_PupilLK IsNot Nothing Then
          If m_PupilID_PupilLK.ID <> PupilID Then
            Task.Run(AddressOf PupilID_PupilLK_LoadAsync)
          End If
        Else
          Task.Run(AddressOf PupilID_PupilLK_LoadAsync)
        End If
      Else
        ' Without a PupilID the cache is dropped, so fields never keep showing a pupil who is no
        ' longer linked.
        m_PupilID_PupilLK = Nothing
      End If

      Return m_PupilID_PupilLK

    End Get

    Set(value As LKPupilViewModel)
      ' The cache is stored first, so the ID read below comes from the new lookup. Assigning
      ' Nothing only clears the cache and leaves PupilID unchanged.
      m_PupilID_PupilLK = value

      If m_PupilID_PupilLK IsNot Nothing Then

        ' Comparing against an empty PupilID gives Nothing, which If treats as False. The
        ' HasValue test is therefore what catches the first assignment. Reassigning the same
        ' pupil changes nothing and marks nothing as modified.
        If Me.PupilID <> m_PupilID_PupilLK.ID OrElse Not Me.PupilID.HasValue Then
          Me.PupilID = m_PupilID_PupilLK.ID
          ' When attached, the change is recorded on the parent collection rather than on this
          ' item, so the collection knows it has unsaved work.
          If Attached = True Then
            ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If

      End If

    End Set
  End Property

  Public ReadOnly Property PupilID_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      ' Reads Nothing while the pupil lookup is absent or still loading.
      Return PupilID_PupilLK?.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' All pupil fields below pass straight through the lookup and are read-only here. Changing
  ''' them means changing the pupil record, not this applicant.
  ''' </summary>
  <VSEditor("tblPupil", "PupilNo")>
  Public ReadOnly Property PupilID_PupilNo As Int32 '10
    Get
      ' Designer placeholder.
      If Bootstrapper.IsDesignMode Then Return 1
      Return PupilID_PupilLK?.PupilNo
    End Get
  End Property

  ''' <summary>
  ''' Same label pattern, keyed on PupilID_PupilNo, with Pupil No as the English fallback.
  ''' </summary>
  Public ReadOnly Property PupilID_PupilNo_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_PupilNo", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same visibility rule as above, keyed on PupilID_PupilNo.
  ''' </summary>
  Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_PupilNo")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard

          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For the pupil number, 0 counts as empty, so a pupil numbered 0 is hidden in View
            ' mode.
            If PupilID_PupilNo = 0 Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If

        Case Else

          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property PupilID_LastName As String '30
    Get
      ' Designer placeholder. Outside the designer, the value comes from the lookup and is
      ' Nothing until it loads.
      If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
      Return PupilID_PupilLK?.LastName
    End Get
  End Property

  Public ReadOnly Property PupilID_LastName_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_LastName", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same rule, keyed on PupilID_LastName. A surname not yet loaded compares equal to "" and
  ''' stays hidden in View mode until the lookup arrives.
  ''' </summary>
  Public ReadOnly Property PupilID_LastName_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_LastName")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_LastName = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  ''' <summary>
  ''' Free-text field capped at 10000 characters, as are the medical, XML and disability notes
  ''' below.
  ''' </summary>
  <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
  Public ReadOnly Property PupilID_DietaryNeeds As String '10000
    Get
      If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
      Return PupilID_PupilLK?.DietaryNeeds
    End Get
  End Property

  Public ReadOnly Property PupilID_DietaryNeeds_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_DietaryNeeds", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same rule, keyed on PupilID_DietaryNeeds.
  ''' </summary>
  Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_DietaryNeeds = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalNotes As String '10000
    Get
      If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
      Return PupilID_PupilLK?.MedicalNotes
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalNotes_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_MedicalNotes", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same rule, keyed on PupilID_MedicalNotes.
  ''' </summary>
  Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_MedicalNotes = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  ''' <summary>
  ''' Raw XML as stored. Screens meant for reading should bind to the _Formatted property instead.
  ''' </summary>
  <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalInformationXML As String '10000
    Get
      If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
      Return PupilID_PupilLK?.MedicalInformationXML
    End Get
  End Property

  ''' <summary>
  ''' A formatted value from user code wins. Otherwise the raw XML is passed to
  ''' CoreFunctions.FormatXMLContent.
  ''' </summary>
  Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
    Get
      Dim hFormattedValue = ""
      If UserGetFormattedValue("PupilID_MedicalInformationXML", hFormattedValue) = False Then
        hFormattedValue = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
      End If
      Return hFormattedValue
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_MedicalInformationXML", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Visibility tests the raw XML, not the formatted text. A value that formats to nothing still
  ''' shows if the raw string is not empty.
  ''' </summary>
  Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_MedicalInformationXML = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  ''' <summary>
  ''' UPID is a string of up to 50 characters.
  ''' </summary>
  <VSEditor("tblPupil", "UPID", MaxLength:=50)>
  Public ReadOnly Property PupilID_UPID As String '50
    Get
      If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
      Return PupilID_PupilLK?.UPID
    End Get
  End Property

  Public ReadOnly Property PupilID_UPID_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_UPID", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("UPID", "UPID")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same rule, keyed on PupilID_UPID.
  ''' </summary>
  Public ReadOnly Property PupilID_UPID_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_UPID")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_UPID = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  ''' <summary>
  ''' SEN is a code of at most 4 characters, not free text.
  ''' </summary>
  <VSEditor("tblPupil", "SEN", MaxLength:=4)>
  Public ReadOnly Property PupilID_SEN As String '4
    Get
      If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
      Return PupilID_PupilLK?.SEN
    End Get
  End Property

  Public ReadOnly Property PupilID_SEN_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_SEN", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("SEN", "SEN")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same rule, keyed on PupilID_SEN.
  ''' </summary>
  Public ReadOnly Property PupilID_SEN_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_SEN")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_SEN = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  ''' <summary>
  ''' Flag field. The designer shows False.
  ''' </summary>
  <VSEditor("tblPupil", "LookedAfterChild")>
  Public ReadOnly Property PupilID_LookedAfterChild As Boolean 'Bit
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return PupilID_PupilLK?.LookedAfterChild
    End Get
  End Property

  Public ReadOnly Property PupilID_LookedAfterChild_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_LookedAfterChild", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same No and Yes overrides as the other fields.
  ''' </summary>
  Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          ' Under UseStandard both branches show the flag, because False is a real answer rather
          ' than an empty value. A flag is therefore visible in every view mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            hResult = True
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  ''' <summary>
  ''' Flag field, handled like LookedAfterChild.
  ''' </summary>
  <VSEditor("tblPupil", "Adult")>
  Public ReadOnly Property PupilID_Adult As Boolean 'Bit
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return PupilID_PupilLK?.Adult
    End Get
  End Property

  Public ReadOnly Property PupilID_Adult_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_Adult", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("Adult", "Adult")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same always-visible UseStandard rule as LookedAfterChild.
  ''' </summary>
  Public ReadOnly Property PupilID_Adult_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_Adult")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            hResult = True
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  ''' <summary>
  ''' Free text up to 10000 characters, separate from the coded Disability1 to Disability5 slots.
  ''' </summary>
  <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
  Public ReadOnly Property PupilID_DisabilityNote As String '10000
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
      Return PupilID_PupilLK?.DisabilityNote
    End Get
  End Property

  Public ReadOnly Property PupilID_DisabilityNote_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_DisabilityNote", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same rule, keyed on PupilID_DisabilityNote.
  ''' </summary>
  Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_DisabilityNote = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  ''' <summary>
  ''' Disability1 to Disability5 are optional Guid references. An unset slot has no value, rather
  ''' than an empty string.
  ''' </summary>
  <VSEditor("tblPupil", "Disability1")>
  Public ReadOnly Property PupilID_Disability1 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return PupilID_PupilLK?.Disability1
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability1_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_Disability1", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' For the Guid slots, an empty value means HasValue is False. A slot with no code is hidden in
  ''' View mode, and it also stays hidden while the pupil lookup has not yet loaded.
  ''' </summary>
  Public ReadOnly Property PupilID_Disability1_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_Disability1")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_Disability1.HasValue = False Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  <VSEditor("tblPupil", "Disability2")>
  Public ReadOnly Property PupilID_Disability2 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return PupilID_PupilLK?.Disability2
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability2_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_Disability2", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same Guid rule, keyed on PupilID_Disability2.
  ''' </summary>
  Public ReadOnly Property PupilID_Disability2_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_Disability2")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_Disability2.HasValue = False Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  <VSEditor("tblPupil", "Disability3")>
  Public ReadOnly Property PupilID_Disability3 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return PupilID_PupilLK?.Disability3
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability3_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_Disability3", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same Guid rule, keyed on PupilID_Disability3.
  ''' </summary>
  Public ReadOnly Property PupilID_Disability3_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_Disability3")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_Disability3.HasValue = False Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  <VSEditor("tblPupil", "Disability4")>
  Public ReadOnly Property PupilID_Disability4 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return PupilID_PupilLK?.Disability4
    End Get
  End Property

  Public ReadOnly Property PupilID_Disability4_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_Disability4", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
      End If
      Return hLabelDsc
    End Get

  End Property

  ''' <summary>
  ''' Same Guid rule, keyed on PupilID_Disability4.
  ''' </summary>
  Public ReadOnly Property PupilID_Disability4_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_Disability4")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_Disability4.HasValue = False Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

  <VSEditor("tblPupil", "Disability5")>
  Public ReadOnly Property PupilID_Disability5 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return PupilID_PupilLK?.Disability5
    End Get
  End Property

  ''' <summary>
  ''' Same label pattern, keyed on PupilID_Disability5, with Disability 5 as the English fallback.
  ''' </summary>
  Public ReadOnly Property PupilID_Disability5_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_Disability5", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
      End If
      Return hLabelDsc
    End Get

  End Property

#End Region

#End Region

End Class
