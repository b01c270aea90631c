' Adds read-only display properties to EventDelegateViewModel that expose fields of a linked event
' lookup and a linked pupil lookup. Each data field comes as a group: the value, a label, and
' sometimes a visibility flag or formatted text. The value is a fixed placeholder in design mode;
' otherwise it is read through a null-conditional access on the lookup. The label tries a user
' override hook before falling back to localized text with an English default. Visibility maps the
' result of UserCodeCheckVisibility, and in Probe view mode it also looks at whether the value is
' empty. Outside design mode, every PupilID_* value depends on PupilID_PupilLK, so a missing
' lookup yields Nothing, zero or False.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Partial Public Class EventDelegateViewModel
  Inherits PupilActivityViewModel


#Region "Fields"
#End Region
#Region "Properties"
  ''' <summary>
  ''' Outside design mode this reads ImageExists from EventID_EventLK. The If(..., False) turns a
  ''' missing lookup, whose ?. access gives Nothing, into False, so the Boolean property always has
  ''' a definite value.
  ''' </summary>
  <VSEditor("tblEvent", "ImageExists")>
  Public ReadOnly Property EventID_ImageExists As Boolean
    Get
      ' The designer gets a fixed placeholder, so it can render the view without a loaded lookup
      ' or runtime services.
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return If(EventID_EventLK?.ImageExists, False)
      End If
    End Get
  End Property
  ''' <summary>
  ''' Labels resolve in two steps. First the user hook is asked for a description keyed by the full
  ''' property name. If it does not report True, localized text is looked up by the bare field name,
  ''' with the English string as the default.
  ''' </summary>
  Public ReadOnly Property EventID_ImageExists_Label As String
    Get
      Dim result As String = ""
      ' When the hook returns True, whatever it left in result is returned as is, even an empty
      ' string. The localized fallback is used only when the hook returns False.
      If UserGetLabelDsc("EventID_ImageExists", result) = False Then
        result = GetTextString("ImageExists", "Image Exists")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Visibility maps the hook's verdict as follows: Null hides, True shows, and Probing defers to
  ''' the view mode and the field's value. Any other enum value falls through to the final Return
  ''' False and hides the field.
  ''' </summary>
  Public ReadOnly Property EventID_ImageExists_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("EventID_ImageExists")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          ' A Boolean field has no empty state to test, so under Probing it is shown in every view
          ' mode. String, numeric and Guid fields below instead hide an empty value when ViewMode
          ' is Probe.
          If ViewMode = ViewModeEnum.Probe Then Return True
          Return True
      End Select
      ' Reached only for verdicts not listed in the Select Case, so an unrecognised verdict means
      ' hidden.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as EventID_ImageExists. A missing EventID_EventLK reads as False
  ''' rather than Nothing.
  ''' </summary>
  <VSEditor("tblEvent", "Archive")>
  Public ReadOnly Property EventID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return If(EventID_EventLK?.Archive, False)
      End If
    End Get
  End Property
  Public ReadOnly Property EventID_Archive_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventID_Archive", result) = False Then
        result = GetTextString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Uses the same visibility mapping as EventID_ImageExists_Visible, keyed by "EventID_Archive".
  ''' </summary>
  Public ReadOnly Property EventID_Archive_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("EventID_Archive")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Holds the pupil lookup view model that every PupilID_* property below reads from. Assigning it
  ''' also keeps PupilID in step and records the change.
  ''' </summary>
  Public Property PupilID_PupilLK() As LKPupilViewModel
    Get
      If PupilID <> Nothing Then
        If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then 'need to load
        End If
      End If
      ' The getter returns the backing field m_PupilID_PupilLK as it currently stands. When it is
      ' Nothing, every dependent PupilID_* value falls back to Nothing, 0 or False.
      Return m_PupilID_PupilLK
    End Get
    Set(value As LKPupilViewModel)
      ' The field is stored before the comparison so that the check below reads the newly assigned
      ' lookup.
      m_PupilID_PupilLK = value
      ' Only a non-null lookup whose ID differs from PupilID changes anything further. For
      ' example, with PupilID at A, assigning a lookup with ID B sets PupilID to B and raises a
      ' modified flag. Assigning a lookup with ID A, or Nothing, just stores it and leaves PupilID
      ' and the flags untouched.
      If m_PupilID_PupilLK IsNot Nothing AndAlso PupilID <> m_PupilID_PupilLK.ID Then
        PupilID = m_PupilID_PupilLK.ID
        ' An attached item reports the change on its ParentCollection so the collection as a whole
        ' is marked modified. A detached item marks itself instead.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' This property has no VSEditor tag, label or visibility member. It returns Nothing when no
  ''' pupil lookup is set, and a placeholder in design mode.
  ''' </summary>
  Public ReadOnly Property PupilID_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Return PupilID_PupilLK?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' The nullable PupilNo from the lookup is coalesced to 0, so the Integer property is 0 when no
  ''' lookup is set.
  ''' </summary>
  <VSEditor("tblPupil", "PupilNo")>
  Public ReadOnly Property PupilID_PupilNo As Integer
    Get
      ' Design mode shows 1 rather than 0, so the designer preview does not look like an empty
      ' value.
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return If(PupilID_PupilLK?.PupilNo, 0)
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_PupilNo_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_PupilNo", result) = False Then
        result = GetTextString("PupilNo", "Pupil No")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Unlike the Boolean fields, this one can be judged empty, and the check below treats 0 as
  ''' empty.
  ''' </summary>
  Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_PupilNo")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' In Probe mode a PupilNo of 0 hides the field. With no lookup, PupilID_PupilNo is 0,
            ' so the field is hidden in Probe mode but still shown in every other mode under
            ' Probing.
            If PupilID_PupilNo = 0 Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The tag names tblContact, but the value is still read through the pupil lookup like the other
  ''' PupilID_* fields. The declared MaxLength is 30.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property PupilID_LastName As String
    Get
      ' Design mode returns a bracketed placeholder. Outside it, a missing lookup gives Nothing.
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        Return PupilID_PupilLK?.LastName
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_LastName_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_LastName", result) = False Then
        result = GetTextString("LastName", "Last Name")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_LastName_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_LastName")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' VB's = operator on strings treats Nothing as equal to "", so a missing lookup or a
            ' null LastName hides the field in Probe mode just as an empty name does.
            If PupilID_LastName = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A free-text field with a declared MaxLength of 10000. It is Nothing when no lookup is set.
  ''' </summary>
  <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
  Public ReadOnly Property PupilID_DietaryNeeds As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DietaryNeeds Value)"
      Else
        Return PupilID_PupilLK?.DietaryNeeds
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_DietaryNeeds_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_DietaryNeeds", result) = False Then
        result = GetTextString("DietaryNeeds", "Dietary Needs")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_DietaryNeeds")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' As with LastName, both Nothing and "" count as empty, so the field is hidden in
            ' Probe mode.
            If PupilID_DietaryNeeds = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Another free-text field with a declared MaxLength of 10000, read straight from the pupil
  ''' lookup.
  ''' </summary>
  <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalNotes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MedicalNotes Value)"
      Else
        Return PupilID_PupilLK?.MedicalNotes
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_MedicalNotes_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_MedicalNotes", result) = False Then
        result = GetTextString("MedicalNotes", "Medical Notes")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_MedicalNotes")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' An empty or missing note hides the field in Probe mode. In other modes under Probing
            ' it is shown even when blank.
            If PupilID_MedicalNotes = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Holds the raw XML text as stored on the lookup. PupilID_MedicalInformationXML_Formatted below
  ''' provides the display form.
  ''' </summary>
  <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalInformationXML As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MedicalInformationXML Value)"
      Else
        Return PupilID_PupilLK?.MedicalInformationXML
      End If
    End Get
  End Property
  ''' <summary>
  ''' The display form comes from a user hook keyed by the property name. If the hook returns False,
  ''' CoreFunctions.FormatXMLContent is applied to the raw value, which may be Nothing when no
  ''' lookup is set.
  ''' </summary>
  Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
    Get
      Dim result As String = ""
      ' A True from the hook means its result is used unchanged and the XML formatter is never
      ' called.
      If UserGetFormattedValue("PupilID_MedicalInformationXML", result) = False Then
        result = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_MedicalInformationXML", result) = False Then
        result = GetTextString("MedicalInformationXML", "Medical Information XML")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_MedicalInformationXML")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' The empty test uses the raw XML, not the formatted text. A missing lookup therefore
            ' hides the field in Probe mode whatever the formatter would return.
            If PupilID_MedicalInformationXML = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A string identifier with a declared MaxLength of 50. It is Nothing without a lookup.
  ''' </summary>
  <VSEditor("tblPupil", "UPID", MaxLength:=50)>
  Public ReadOnly Property PupilID_UPID As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(UPID Value)"
      Else
        Return PupilID_PupilLK?.UPID
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_UPID_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_UPID", result) = False Then
        result = GetTextString("UPID", "UPID")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_UPID_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_UPID")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' A blank or missing UPID hides the field in Probe mode.
            If PupilID_UPID = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A Boolean flag from the pupil lookup. A missing lookup reads as False.
  ''' </summary>
  <VSEditor("tblPupil", "FreeSchoolMeals")>
  Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return If(PupilID_PupilLK?.FreeSchoolMeals, False)
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_FreeSchoolMeals", result) = False Then
        result = GetTextString("FreeSchoolMeals", "Free School Meals")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          ' Because this is a Boolean field, Probing shows it in every mode, including Probe mode
          ' with a False value.
          If ViewMode = ViewModeEnum.Probe Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A short code field with a declared MaxLength of 4, read straight from the pupil lookup.
  ''' </summary>
  <VSEditor("tblPupil", "SEN", MaxLength:=4)>
  Public ReadOnly Property PupilID_SEN As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SEN Value)"
      Else
        Return PupilID_PupilLK?.SEN
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_SEN_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_SEN", result) = False Then
        result = GetTextString("SEN", "SEN")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_SEN_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_SEN")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' A null or empty SEN hides the field in Probe mode.
            If PupilID_SEN = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A Boolean field with the same coalesce-to-False rule as FreeSchoolMeals.
  ''' </summary>
  <VSEditor("tblPupil", "LookedAfterChild")>
  Public ReadOnly Property PupilID_LookedAfterChild As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return If(PupilID_PupilLK?.LookedAfterChild, False)
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_LookedAfterChild_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_LookedAfterChild", result) = False Then
        result = GetTextString("LookedAfterChild", "Looked After Child")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_LookedAfterChild")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          ' Shown under Probing regardless of mode, as for the other Boolean fields.
          If ViewMode = ViewModeEnum.Probe Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A Boolean field. A missing lookup gives False, which cannot be told apart from a stored False.
  ''' </summary>
  <VSEditor("tblPupil", "Adult")>
  Public ReadOnly Property PupilID_Adult As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return If(PupilID_PupilLK?.Adult, False)
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_Adult_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_Adult", result) = False Then
        result = GetTextString("Adult", "Adult")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_Adult_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_Adult")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          ' Probing never hides this Boolean field.
          If ViewMode = ViewModeEnum.Probe Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A free-text note with a declared MaxLength of 10000. It is Nothing when no lookup is set.
  ''' </summary>
  <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
  Public ReadOnly Property PupilID_DisabilityNote As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisabilityNote Value)"
      Else
        Return PupilID_PupilLK?.DisabilityNote
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_DisabilityNote_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_DisabilityNote", result) = False Then
        result = GetTextString("DisabilityNote", "Disability Note")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_DisabilityNote")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' A null or empty note hides the field in Probe mode.
            If PupilID_DisabilityNote = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The first of a numbered series of nullable Guid fields. Each one returns Nothing when the
  ''' lookup is missing or the stored value is empty.
  ''' </summary>
  <VSEditor("tblPupil", "Disability1")>
  Public ReadOnly Property PupilID_Disability1 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns Guid.Empty wrapped in Guid?, which has a value. A Probe-mode
        ' visibility check in the designer would therefore treat the field as filled.
        Return Guid.Empty
      Else
        Return PupilID_PupilLK?.Disability1
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability1_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_Disability1", result) = False Then
        result = GetTextString("Disability1", "Disability 1")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability1_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_Disability1")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' Emptiness for a Guid? is HasValue False. Guid.Empty still counts as a value, so only
            ' Nothing, for example from a missing lookup, hides the field in Probe mode.
            If PupilID_Disability1.HasValue = False Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as Disability1: Guid.Empty in design mode, otherwise the lookup's
  ''' value or Nothing.
  ''' </summary>
  <VSEditor("tblPupil", "Disability2")>
  Public ReadOnly Property PupilID_Disability2 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Empty
      Else
        Return PupilID_PupilLK?.Disability2
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability2_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_Disability2", result) = False Then
        result = GetTextString("Disability2", "Disability 2")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability2_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_Disability2")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' Only a Nothing value hides the field in Probe mode. Any Guid, including Guid.Empty,
            ' keeps it visible.
            If PupilID_Disability2.HasValue = False Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as Disability1, read from the pupil lookup's Disability3.
  ''' </summary>
  <VSEditor("tblPupil", "Disability3")>
  Public ReadOnly Property PupilID_Disability3 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Empty
      Else
        Return PupilID_PupilLK?.Disability3
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability3_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_Disability3", result) = False Then
        result = GetTextString("Disability3", "Disability 3")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability3_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_Disability3")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            If PupilID_Disability3.HasValue = False Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as Disability1, read from the pupil lookup's Disability4.
  ''' </summary>
  <VSEditor("tblPupil", "Disability4")>
  Public ReadOnly Property PupilID_Disability4 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Empty
      Else
        Return PupilID_PupilLK?.Disability4
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability4_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_Disability4", result) = False Then
        result = GetTextString("Disability4", "Disability 4")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability4_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_Disability4")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' Hidden in Probe mode only when the nullable Guid has no value.
            If PupilID_Disability4.HasValue = False Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as Disability1, read from the pupil lookup's Disability5.
  ''' </summary>
  <VSEditor("tblPupil", "Disability5")>
  Public ReadOnly Property PupilID_Disability5 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Empty
      Else
        Return PupilID_PupilLK?.Disability5
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability5_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_Disability5", result) = False Then
        result = GetTextString("Disability5", "Disability 5")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability5_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_Disability5")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            If PupilID_Disability5.HasValue = False Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as Disability1, read from the pupil lookup's Disability6.
  ''' </summary>
  <VSEditor("tblPupil", "Disability6")>
  Public ReadOnly Property PupilID_Disability6 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Empty
      Else
        Return PupilID_PupilLK?.Disability6
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability6_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_Disability6", result) = False Then
        result = GetTextString("Disability6", "Disability 6")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability6_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_Disability6")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            If PupilID_Disability6.HasValue = False Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as Disability1, read from the pupil lookup's Disability7.
  ''' </summary>
  <VSEditor("tblPupil", "Disability7")>
  Public ReadOnly Property PupilID_Disability7 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Empty
      Else
        Return PupilID_PupilLK?.Disability7
      End If
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability7_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_Disability7", result) = False Then
        result = GetTextString("Disability7", "Disability 7")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property PupilID_Disability7_Visible As Boolean
    Get
      Dim checkVisibility = UserCodeCheckVisibility("PupilID_Disability7")
      Select Case checkVisibility
        Case CheckVisibilityEnum.Null
          Return False
        Case CheckVisibilityEnum.True
          Return True
        Case CheckVisibilityEnum.Probing
          If ViewMode = ViewModeEnum.Probe Then
            ' As for the other Disability fields, only a missing value hides the field in Probe
            ' mode.
            If PupilID_Disability7.HasValue = False Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as Disability1, read from the pupil lookup's Disability8.
  ''' </summary>
  <VSEditor("tblPupil", "Disability8")>
  Public ReadOnly Property PupilID_Disability8 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Empty
      Else
        Return PupilID_PupilLK?.Disability8
      End If
    End Get
  End Property
  ''' <summary>
  ''' The label uses the hook key "PupilID_Disability8". The localized fallback is looked up as
  ''' "Disability8" with "Disability 8" as its default.
  ''' </summary>
  Public ReadOnly Property PupilID_Disability8_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID_Disability8", result) = False Then
        result = GetTextString("Disability8", "Disability 8")
      End If
      Return result
    End Get
  End Property
#End Region
End Class
