' Exposes one pupil record to a view. Each field of the wrapped LKPupilModel is surfaced as a
' read-only value, a _Label text and a _Visible flag, and a few fields also get a _Formatted
' string. Value getters read straight from LKPupilModel, and substitute fixed values when
' Bootstrapper.isDesignMode is set or no model is assigned. Label, visibility and formatting
' getters first consult inherited hooks keyed by the field name (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue). Only if the hook declines do they fall back to
' EnsembleViewModel.GetTextString, an emptiness test or a built-in conversion. GetItem fills
' LKPupilModel through PupilProxy, after which every getter reflects the loaded pupil.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Keeps no state beyond the public LKPupilModel property. Each getter recomputes its answer from
''' that model on every read, so swapping the model, directly or through GetItem, changes every
''' value, flag and formatted string together. The quoted field names passed to the hooks and to
''' GetTextString are plain strings that the compiler does not tie to the property names. Renaming a
''' property therefore leaves its hooks keyed to the old text unless the string is edited too.
''' </summary>
Public Class LKPupilViewModel
  Inherits LKBaseViewModel
  Implements ILKPupilViewModel

  ''' <summary>
  ''' LKPupilModel
  ''' </summary>
  Public Property LKPupilModel As LKPupilModel Implements ILKPupilViewModel.LKPupilModel

  ''' <summary>
  ''' ID
  ''' </summary>
  Public Overrides ReadOnly Property ID As System.Guid
    Get
      ' OrElse skips the model check in design mode, and the If operator evaluates only the branch
      ' it picks. LKPupilModel.ID is therefore read only when a model is present. Design mode and
      ' an unassigned model both yield the same Guid parsed from the literal, so ID alone does not
      ' tell those two states apart.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.ID)
    End Get
  End Property

  ''' <summary>
  ''' PupilID Label
  ''' </summary> 
  Public ReadOnly Property PupilID_Label As String
    Get
      ' sResult is handed to UserGetLabelDsc and returned as it stands whenever that call reports
      ' True, which makes the hook the first source of the label. Because it starts as an empty
      ' string, a hook that reports True without writing anything yields an empty label.
      Dim sResult As String = ""
      ' Only a False result falls through to the text lookup. The key 'PupilID' is the same one
      ' the visibility getter passes to UserCodeCheckVisibility, so one field name drives both.
      If Not UserGetLabelDsc("PupilID", sResult) Then
        ' GetTextString receives the same key plus 'Pupil ID' as the default text. It is the last
        ' source consulted, and its return value is used without further checks.
        sResult = EnsembleViewModel.GetTextString("PupilID", "Pupil ID") '  "Pupil ID"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' PupilID Visible
  ''' </summary>
  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      ' The hook's mode for the 'PupilID' key picks the branch. Of the four outcomes, only
      ' AlwaysTrue and UseLogicNoTest show the field, and here UseLogicNoTest returns True without
      ' testing any value.
      Select Case UserCodeCheckVisibility("PupilID")
        ' AlwaysFalse and AlwaysTrue force the flag no matter what the model holds. The data-based
        ' test, where a getter has one, runs only under UseLogicNoTest.
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest
          Return True
        ' Any CheckVisibilityEnum value not named above lands here and hides the field. A new mode
        ' added to the enumeration therefore stays hidden in this getter, and in every sibling
        ' _Visible getter, until a Case is written for it.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' PupilNo
  ''' </summary> 
  Public ReadOnly Property PupilNo As Int32 Implements ILKPupilViewModel.PupilNo
    Get
      ' Design mode and a missing model both give 1, which is non-zero, so PupilNo_Visible reports
      ' True under UseLogicNoTest in those states as well.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, 1, LKPupilModel.PupilNo)
    End Get
  End Property

  ''' <summary>
  ''' PupilNo Label
  ''' </summary> 
  Public ReadOnly Property PupilNo_Label As String
    Get
      Dim sResult As String = ""
      ' Uses the same two-step label lookup as the other _Label getters: the 'PupilNo' hook first,
      ' then GetTextString with 'Pupil No' as the default text.
      If Not UserGetLabelDsc("PupilNo", sResult) Then
        sResult = EnsembleViewModel.GetTextString("PupilNo", "Pupil No") ' "Pupil No"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' PupilNo Visible
  ''' </summary>
  Public ReadOnly Property PupilNo_Visible As Boolean
    Get
      ' Each visibility getter re-reads its data property, so the answer tracks whichever
      ' LKPupilModel is assigned at the moment the flag is read.
      Select Case UserCodeCheckVisibility("PupilNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' UseLogicNoTest hides only a number equal to 0. For example, PupilNo 0 gives False,
          ' while 17 or -3 give True.
          If PupilNo = 0 Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' LastName
  ''' </summary> 
  Public ReadOnly Property LastName As String Implements ILKPupilViewModel.LastName
    Get
      ' The fixed text '(LastName Value)' is non-empty. In design mode or with no model it is
      ' shown as the value and also passes the emptiness test in LastName_Visible.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(LastName Value)", LKPupilModel.LastName)
    End Get
  End Property

  ''' <summary>
  ''' LastName Label
  ''' </summary> 
  Public ReadOnly Property LastName_Label As String
    Get
      Dim sResult As String = ""
      ' A False from UserGetLabelDsc for 'LastName' sends the lookup to GetTextString with 'Last
      ' Name' as the default.
      If Not UserGetLabelDsc("LastName", sResult) Then
        sResult = EnsembleViewModel.GetTextString("LastName", "Last Name") ' "Last Name"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' LastName Visible
  ''' </summary>
  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' The VB string = operator treats Nothing as equal to an empty string, so a LastName of
          ' Nothing is hidden exactly like "". A value made only of spaces is not empty and stays
          ' visible.
          If LastName = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' DietaryNeeds
  ''' </summary> 
  Public ReadOnly Property DietaryNeeds As String Implements ILKPupilViewModel.DietaryNeeds
    Get
      ' Returns the model's DietaryNeeds unchanged, Nothing included. Only design mode or a
      ' missing model substitute the fixed '(DietaryNeeds Value)' text.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(DietaryNeeds Value)", LKPupilModel.DietaryNeeds)
    End Get
  End Property

  ''' <summary>
  ''' DietaryNeeds Label
  ''' </summary> 
  Public ReadOnly Property DietaryNeeds_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("DietaryNeeds", sResult) Then
        ' Default text 'Dietary Needs' is used only when the hook for 'DietaryNeeds' reports
        ' False.
        sResult = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs") ' "Dietary Needs"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' DietaryNeeds Visible
  ''' </summary>
  Public ReadOnly Property DietaryNeeds_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DietaryNeeds")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Hides the field when DietaryNeeds is empty or Nothing, as in LastName_Visible. Any
          ' other text, however short, shows it.
          If DietaryNeeds = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' MedicalNotes
  ''' </summary> 
  Public ReadOnly Property MedicalNotes As String Implements ILKPupilViewModel.MedicalNotes
    Get
      ' Uses the same design-mode and no-model fallback as the other text fields, with
      ' '(MedicalNotes Value)' as the fixed text.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(MedicalNotes Value)", LKPupilModel.MedicalNotes)
    End Get
  End Property

  ''' <summary>
  ''' MedicalNotes Label
  ''' </summary> 
  Public ReadOnly Property MedicalNotes_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("MedicalNotes", sResult) Then
        sResult = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes") ' "Medical Notes"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' MedicalNotes Visible
  ''' </summary>
  Public ReadOnly Property MedicalNotes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("MedicalNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' A record whose notes are "" or Nothing hides the field under UseLogicNoTest, while any
          ' non-empty notes show it.
          If MedicalNotes = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' MedicalInformationXML
  ''' </summary> 
  Public ReadOnly Property MedicalInformationXML As String Implements ILKPupilViewModel.MedicalInformationXML
    Get
      ' Carries the raw XML text from the model. The readable form is produced separately by
      ' MedicalInformationXML_Formatted, and the visibility test below looks at this raw value.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(MedicalInformationXML Value)", LKPupilModel.MedicalInformationXML)
    End Get
  End Property
  ''' <summary>
  ''' MedicalInformationXML_Formatted
  ''' </summary> 
  Public ReadOnly Property MedicalInformationXML_Formatted As String
    Get
      ' Starts as an empty string and is returned as it stands whenever UserGetFormattedValue
      ' reports True for 'MedicalInformationXML'.
      Dim sResult = ""
      ' Check if user wants to override
      If Not UserGetFormattedValue("MedicalInformationXML", sResult) Then
        ' Only when no override is reported does the text go through
        ' CoreFunctions.FormatXMLContent. The input is the MedicalInformationXML property, so in
        ' design mode or with no model the fixed text '(MedicalInformationXML Value)' is what gets
        ' formatted.
        sResult = CoreFunctions.FormatXMLContent(MedicalInformationXML)
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' MedicalInformationXML Label
  ''' </summary> 
  Public ReadOnly Property MedicalInformationXML_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("MedicalInformationXML", sResult) Then
        ' The label key and the format key are the same field name, so one hook configuration can
        ' target both by 'MedicalInformationXML'.
        sResult = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML") ' "Medical Information XML"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' MedicalInformationXML Visible
  ''' </summary>
  Public ReadOnly Property MedicalInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("MedicalInformationXML")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Visibility tests the raw XML string, not the formatted one. A non-empty raw value
          ' therefore shows the field regardless of what FormatXMLContent returns for it.
          If MedicalInformationXML = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' UPID
  ''' </summary> 
  Public ReadOnly Property UPID As String Implements ILKPupilViewModel.UPID
    Get
      ' Read straight from the model with no trimming or validation. The fixed text '(UPID Value)'
      ' covers design mode and a missing model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(UPID Value)", LKPupilModel.UPID)
    End Get
  End Property

  ''' <summary>
  ''' UPID Label
  ''' </summary> 
  Public ReadOnly Property UPID_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("UPID", sResult) Then
        ' Key and default text are both 'UPID' here, unlike most fields, whose default text splits
        ' the name into words.
        sResult = EnsembleViewModel.GetTextString("UPID", "UPID") ' "UPID"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' UPID Visible
  ''' </summary>
  Public ReadOnly Property UPID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UPID")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' An empty or Nothing UPID hides the field under UseLogicNoTest.
          If UPID = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' FreeSchoolMeals
  ''' </summary> 
  Public ReadOnly Property FreeSchoolMeals As Boolean Implements ILKPupilViewModel.FreeSchoolMeals
    Get
      ' For Boolean fields the design-time and no-model value is False, the same as a real False
      ' from the model, so this property alone cannot tell them apart.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, False, LKPupilModel.FreeSchoolMeals)
    End Get
  End Property

  ''' <summary>
  ''' FreeSchoolMeals Label
  ''' </summary> 
  Public ReadOnly Property FreeSchoolMeals_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("FreeSchoolMeals", sResult) Then
        ' Default text 'Free School Meals' applies only when the 'FreeSchoolMeals' hook reports
        ' False.
        sResult = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals") ' "Free School Meals"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' FreeSchoolMeals Visible
  ''' </summary>
  Public ReadOnly Property FreeSchoolMeals_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FreeSchoolMeals")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest
          ' A Boolean always holds a value, so UseLogicNoTest shows FreeSchoolMeals whether it is
          ' True or False. Only the hook's AlwaysFalse or an unlisted mode hides it.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' SEN
  ''' </summary> 
  Public ReadOnly Property SEN As String Implements ILKPupilViewModel.SEN
    Get
      ' Returned as the model holds it. The emptiness check in SEN_Visible is the only
      ' interpretation this class applies to it.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(SEN Value)", LKPupilModel.SEN)
    End Get
  End Property

  ''' <summary>
  ''' SEN Label
  ''' </summary> 
  Public ReadOnly Property SEN_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("SEN", sResult) Then
        sResult = EnsembleViewModel.GetTextString("SEN", "SEN") ' "SEN"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' SEN Visible
  ''' </summary>
  Public ReadOnly Property SEN_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SEN")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' UseLogicNoTest shows SEN for any non-empty text and hides it for "" or Nothing.
          If SEN = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' LookedAfterChild
  ''' </summary> 
  Public ReadOnly Property LookedAfterChild As Boolean Implements ILKPupilViewModel.LookedAfterChild
    Get
      ' False in design mode or with no model; otherwise the model's flag.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, False, LKPupilModel.LookedAfterChild)
    End Get
  End Property

  ''' <summary>
  ''' LookedAfterChild Label
  ''' </summary> 
  Public ReadOnly Property LookedAfterChild_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("LookedAfterChild", sResult) Then
        sResult = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child") ' "Looked After Child"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' LookedAfterChild Visible
  ''' </summary>
  Public ReadOnly Property LookedAfterChild_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LookedAfterChild")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest
          ' Shown under UseLogicNoTest regardless of the flag's value, as with the other Boolean
          ' fields.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Adult
  ''' </summary> 
  Public ReadOnly Property Adult As Boolean Implements ILKPupilViewModel.Adult
    Get
      ' Follows the same Boolean pattern: design mode or no model give False.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, False, LKPupilModel.Adult)
    End Get
  End Property

  ''' <summary>
  ''' Adult Label
  ''' </summary> 
  Public ReadOnly Property Adult_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Adult", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Adult", "Adult") ' "Adult"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Adult Visible
  ''' </summary>
  Public ReadOnly Property Adult_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Adult")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest
          ' UseLogicNoTest shows Adult for both True and False, so only the hook can hide it.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' DisabilityNote
  ''' </summary> 
  Public ReadOnly Property DisabilityNote As String Implements ILKPupilViewModel.DisabilityNote
    Get
      ' The fixed text '(DisabilityNote Value)' is returned in design mode or with no model;
      ' otherwise the model's text, Nothing included.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(DisabilityNote Value)", LKPupilModel.DisabilityNote)
    End Get
  End Property

  ''' <summary>
  ''' DisabilityNote Label
  ''' </summary> 
  Public ReadOnly Property DisabilityNote_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("DisabilityNote", sResult) Then
        sResult = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note") ' "Disability Note"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' DisabilityNote Visible
  ''' </summary>
  Public ReadOnly Property DisabilityNote_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DisabilityNote")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing notes hide the field under UseLogicNoTest.
          If DisabilityNote = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Disability1
  ''' </summary> 
  Public ReadOnly Property Disability1 As Guid? Implements ILKPupilViewModel.Disability1
    Get
      ' The model's Disability1 is a nullable Guid and may be Nothing. Design mode and a missing
      ' model, however, return a concrete Guid parsed from the literal, so under UseLogicNoTest
      ' the field is shown in those states.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Disability1)
    End Get
  End Property

  ''' <summary>
  ''' Disability1 Label
  ''' </summary> 
  Public ReadOnly Property Disability1_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Disability1", sResult) Then
        ' Default text 'Disability 1' is used when the 'Disability1' hook reports False.
        sResult = EnsembleViewModel.GetTextString("Disability1", "Disability 1") ' "Disability 1"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Disability1 Visible
  ''' </summary>
  Public ReadOnly Property Disability1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disability1")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Is Nothing on a Guid? is a HasValue test. An empty nullable hides the field, while any
          ' assigned Guid shows it, whatever its value.
          If Disability1 Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Disability2
  ''' </summary> 
  Public ReadOnly Property Disability2 As Guid? Implements ILKPupilViewModel.Disability2
    Get
      ' Disability2 through Disability8 repeat the Disability1 pattern with their own model
      ' property and key. A change to the fallback or to the visibility rule has to be repeated in
      ' each of them.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Disability2)
    End Get
  End Property

  ''' <summary>
  ''' Disability2 Label
  ''' </summary> 
  Public ReadOnly Property Disability2_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Disability2", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Disability2", "Disability 2") ' "Disability 2"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Disability2 Visible
  ''' </summary>
  Public ReadOnly Property Disability2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disability2")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Uses the same HasValue test as Disability1_Visible, keyed on 'Disability2'.
          If Disability2 Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Disability3
  ''' </summary> 
  Public ReadOnly Property Disability3 As Guid? Implements ILKPupilViewModel.Disability3
    Get
      ' Nullable-Guid pattern: the model's Disability3, Nothing included, or the parsed Guid in
      ' design mode or with no model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Disability3)
    End Get
  End Property

  ''' <summary>
  ''' Disability3 Label
  ''' </summary> 
  Public ReadOnly Property Disability3_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Disability3", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Disability3", "Disability 3") ' "Disability 3"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Disability3 Visible
  ''' </summary>
  Public ReadOnly Property Disability3_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disability3")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Hidden under UseLogicNoTest only when Disability3 has no value.
          If Disability3 Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Disability4
  ''' </summary> 
  Public ReadOnly Property Disability4 As Guid? Implements ILKPupilViewModel.Disability4
    Get
      ' Same nullable-Guid fallback, reading the model's Disability4.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Disability4)
    End Get
  End Property

  ''' <summary>
  ''' Disability4 Label
  ''' </summary> 
  Public ReadOnly Property Disability4_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Disability4", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Disability4", "Disability 4") ' "Disability 4"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Disability4 Visible
  ''' </summary>
  Public ReadOnly Property Disability4_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disability4")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' A Disability4 without a value hides the field; any Guid shows it.
          If Disability4 Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Disability5
  ''' </summary> 
  Public ReadOnly Property Disability5 As Guid? Implements ILKPupilViewModel.Disability5
    Get
      ' Same nullable-Guid fallback, reading the model's Disability5.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Disability5)
    End Get
  End Property

  ''' <summary>
  ''' Disability5 Label
  ''' </summary> 
  Public ReadOnly Property Disability5_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Disability5", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Disability5", "Disability 5") ' "Disability 5"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Disability5 Visible
  ''' </summary>
  Public ReadOnly Property Disability5_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disability5")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' A Disability5 without a value hides the field; any Guid shows it.
          If Disability5 Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Disability6
  ''' </summary> 
  Public ReadOnly Property Disability6 As Guid? Implements ILKPupilViewModel.Disability6
    Get
      ' Same nullable-Guid fallback, reading the model's Disability6.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Disability6)
    End Get
  End Property

  ''' <summary>
  ''' Disability6 Label
  ''' </summary> 
  Public ReadOnly Property Disability6_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Disability6", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Disability6", "Disability 6") ' "Disability 6"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Disability6 Visible
  ''' </summary>
  Public ReadOnly Property Disability6_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disability6")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' A Disability6 without a value hides the field; any Guid shows it.
          If Disability6 Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Disability7
  ''' </summary> 
  Public ReadOnly Property Disability7 As Guid? Implements ILKPupilViewModel.Disability7
    Get
      ' Same nullable-Guid fallback, reading the model's Disability7.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Disability7)
    End Get
  End Property

  ''' <summary>
  ''' Disability7 Label
  ''' </summary> 
  Public ReadOnly Property Disability7_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Disability7", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Disability7", "Disability 7") ' "Disability 7"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Disability7 Visible
  ''' </summary>
  Public ReadOnly Property Disability7_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disability7")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' A Disability7 without a value hides the field; any Guid shows it.
          If Disability7 Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Disability8
  ''' </summary> 
  Public ReadOnly Property Disability8 As Guid? Implements ILKPupilViewModel.Disability8
    Get
      ' Same nullable-Guid fallback, reading the model's Disability8, the last of the eight
      ' disability slots.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Disability8)
    End Get
  End Property

  ''' <summary>
  ''' Disability8 Label
  ''' </summary> 
  Public ReadOnly Property Disability8_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Disability8", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Disability8", "Disability 8") ' "Disability 8"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Disability8 Visible
  ''' </summary>
  Public ReadOnly Property Disability8_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disability8")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' A Disability8 without a value hides the field; any Guid shows it.
          If Disability8 Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' SchoolYearOffset
  ''' </summary> 
  Public ReadOnly Property SchoolYearOffset As Int32 Implements ILKPupilViewModel.SchoolYearOffset
    Get
      ' Design mode and a missing model give 1, so SchoolYearOffset_Visible shows the field in
      ' those states. The model's value is passed through unchanged, negatives included.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, 1, LKPupilModel.SchoolYearOffset)
    End Get
  End Property

  ''' <summary>
  ''' SchoolYearOffset Label
  ''' </summary> 
  Public ReadOnly Property SchoolYearOffset_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("SchoolYearOffset", sResult) Then
        sResult = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset") ' "School Year Offset"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' SchoolYearOffset Visible
  ''' </summary>
  Public ReadOnly Property SchoolYearOffset_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolYearOffset")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Only 0 hides the offset under UseLogicNoTest. For example, 0 gives False, while 1 or
          ' -1 give True.
          If SchoolYearOffset = 0 Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' BeenInCare
  ''' </summary> 
  Public ReadOnly Property BeenInCare As String Implements ILKPupilViewModel.BeenInCare
    Get
      ' Returns a single-letter code from the model. Design mode and a missing model use "N",
      ' which BeenInCare_Formatted turns into "No".
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "N", LKPupilModel.BeenInCare)
    End Get
  End Property
  ''' <summary>
  ''' BeenInCare_Formatted
  ''' </summary> 

  Public ReadOnly Property BeenInCare_Formatted As String
    Get
      Dim sResult = ""
      ' An override from UserGetFormattedValue for 'BeenInCare' skips the whole code mapping
      ' below.
      If Not UserGetFormattedValue("BeenInCare", sResult) Then
        ' Checking for Nothing first keeps a missing code out of the Select Case and yields an
        ' empty string.
        If BeenInCare Is Nothing Then
          sResult = ""
        Else
          ' Maps the three known codes "N", "P" and "Y" to display text. Any other code, including
          ' "" or a longer string, reaches Case Else and formats as an empty string, so the text
          ' shown is blank rather than the raw code.
          Select Case BeenInCare
            Case "N"
              sResult = "No"
            Case "P"
              sResult = "Prefer no to say"
            Case "Y"
              sResult = "Yes"
            Case Else
              sResult = ""
          End Select
        End If
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' BeenInCare Label
  ''' </summary> 
  Public ReadOnly Property BeenInCare_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("BeenInCare", sResult) Then
        sResult = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care") ' "Been In Care"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' BeenInCare Visible
  ''' </summary>
  Public ReadOnly Property BeenInCare_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BeenInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Visibility tests the raw code, not the formatted text. A code such as "X" is non-empty
          ' and shows the field, even though BeenInCare_Formatted gives "" for it.
          If BeenInCare = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' TimeInCare
  ''' </summary> 
  Public ReadOnly Property TimeInCare As String Implements ILKPupilViewModel.TimeInCare
    Get
      ' TimeInCare is a String here and is not parsed or converted. The fixed text '(TimeInCare
      ' Value)' covers design mode and a missing model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(TimeInCare Value)", LKPupilModel.TimeInCare)
    End Get
  End Property

  ''' <summary>
  ''' TimeInCare Label
  ''' </summary> 
  Public ReadOnly Property TimeInCare_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("TimeInCare", sResult) Then
        sResult = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care") ' "Time In Care"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' TimeInCare Visible
  ''' </summary>
  Public ReadOnly Property TimeInCare_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TimeInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the field under UseLogicNoTest; any text, numeric-looking or
          ' not, shows it.
          If TimeInCare = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' YoungCarer
  ''' </summary> 
  Public ReadOnly Property YoungCarer As Boolean Implements ILKPupilViewModel.YoungCarer
    Get
      ' False in design mode or with no model; otherwise the model's flag.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, False, LKPupilModel.YoungCarer)
    End Get
  End Property

  ''' <summary>
  ''' YoungCarer Label
  ''' </summary> 
  Public ReadOnly Property YoungCarer_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("YoungCarer", sResult) Then
        sResult = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer") ' "Young Carer"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' YoungCarer Visible
  ''' </summary>
  Public ReadOnly Property YoungCarer_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("YoungCarer")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest
          ' Shown under UseLogicNoTest for both True and False.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Contact1ID
  ''' </summary> 
  Public ReadOnly Property Contact1ID As Guid? Implements ILKPupilViewModel.Contact1ID
    Get
      ' Follows the same nullable-Guid pattern as the Disability fields. Nothing from the model is
      ' kept, while design mode or no model yields the parsed Guid.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Contact1ID)
    End Get
  End Property

  ''' <summary>
  ''' Contact1ID Label
  ''' </summary> 
  Public ReadOnly Property Contact1ID_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Contact1ID", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID") ' "Contact 1ID"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Contact1ID Visible
  ''' </summary>
  Public ReadOnly Property Contact1ID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Hidden under UseLogicNoTest only when Contact1ID has no value.
          If Contact1ID Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Contact2ID
  ''' </summary> 
  Public ReadOnly Property Contact2ID As Guid? Implements ILKPupilViewModel.Contact2ID
    Get
      ' Same nullable-Guid fallback, reading the model's Contact2ID.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Contact2ID)
    End Get
  End Property

  ''' <summary>
  ''' Contact2ID Label
  ''' </summary> 
  Public ReadOnly Property Contact2ID_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Contact2ID", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID") ' "Contact 2ID"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Contact2ID Visible
  ''' </summary>
  Public ReadOnly Property Contact2ID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2ID")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Hidden under UseLogicNoTest only when Contact2ID has no value.
          If Contact2ID Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Contact1RelationshipType
  ''' </summary> 
  Public ReadOnly Property Contact1RelationshipType As Guid? Implements ILKPupilViewModel.Contact1RelationshipType
    Get
      ' Same nullable-Guid fallback, reading the model's Contact1RelationshipType.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Contact1RelationshipType)
    End Get
  End Property

  ''' <summary>
  ''' Contact1RelationshipType Label
  ''' </summary> 
  Public ReadOnly Property Contact1RelationshipType_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Contact1RelationshipType", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type") ' "Contact 1Relationship Type"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Contact1RelationshipType Visible
  ''' </summary>
  Public ReadOnly Property Contact1RelationshipType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' A relationship type without a value hides the field; any Guid shows it.
          If Contact1RelationshipType Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Contact2RelationshipType
  ''' </summary> 
  Public ReadOnly Property Contact2RelationshipType As Guid? Implements ILKPupilViewModel.Contact2RelationshipType
    Get
      ' Same nullable-Guid fallback, reading the model's Contact2RelationshipType.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.Contact2RelationshipType)
    End Get
  End Property

  ''' <summary>
  ''' Contact2RelationshipType Label
  ''' </summary> 
  Public ReadOnly Property Contact2RelationshipType_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Contact2RelationshipType", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type") ' "Contact 2Relationship Type"
      End If
      Return sResult
    End Get
  End Property
  ''' <summary>
  ''' Contact2RelationshipType Visible
  ''' </summary>
  Public ReadOnly Property Contact2RelationshipType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' A relationship type without a value hides the field; any Guid shows it.
          If Contact2RelationshipType Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' EducationEstablishment
  ''' </summary> 
  Public ReadOnly Property EducationEstablishment As String Implements ILKPupilViewModel.EducationEstablishment
    Get
      ' The fixed text '(EducationEstablishment Value)' is returned in design mode or with no
      ' model; otherwise the model's string.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(EducationEstablishment Value)", LKPupilModel.EducationEstablishment)
    End Get
  End Property

  ''' <summary>
  ''' EducationEstablishment Label
  ''' </summary> 
  Public ReadOnly Property EducationEstablishment_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("EducationEstablishment", sResult) Then
        sResult = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment") ' "Education Establishment"
      End If
      Return sResult
    End Get
  End Property
  ''' <summary>
  ''' EducationEstablishment Visible
  ''' </summary>
  Public ReadOnly Property EducationEstablishment_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EducationEstablishment")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the field under UseLogicNoTest.
          If EducationEstablishment = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' ContactShareInfoQuestionDate
  ''' </summary> 
  Public ReadOnly Property ContactShareInfoQuestionDate As Date? Implements ILKPupilViewModel.ContactShareInfoQuestionDate
    Get
      ' A Date? from the model, which may be Nothing. Design mode and a missing model use a fixed
      ' date converted by CDate from a literal, so the formatted and visibility getters behave as
      ' if a date were set.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, CDate("01-Jan-2000"), LKPupilModel.ContactShareInfoQuestionDate)
    End Get
  End Property
  ''' <summary>
  ''' ContactShareInfoQuestionDate_Formatted
  ''' </summary> 

  Public ReadOnly Property ContactShareInfoQuestionDate_Formatted As String
    Get
      Dim sResult = ""
      ' Check if user wants to override
      If Not UserGetFormattedValue("ContactShareInfoQuestionDate", sResult) Then
        ' Without a date the result stays an empty string. The hook is asked once, before this
        ' test, so an override also covers the no-date case.
        If ContactShareInfoQuestionDate IsNot Nothing Then
          ' Formats with CurrentUICulture rather than CurrentCulture, so the abbreviated month
          ' name follows the UI language. The pattern gives a two-digit day, the culture's short
          ' month name and a two-digit year, separated by hyphens. A nullable with a value is
          ' boxed as its Date, so the custom format applies to the date itself.
          sResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactShareInfoQuestionDate)
        End If
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' ContactShareInfoQuestionDate Label
  ''' </summary> 
  Public ReadOnly Property ContactShareInfoQuestionDate_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("ContactShareInfoQuestionDate", sResult) Then
        sResult = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date") ' "Contact Share Info Question Date"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' ContactShareInfoQuestionDate Visible
  ''' </summary>
  Public ReadOnly Property ContactShareInfoQuestionDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactShareInfoQuestionDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Hidden only when the date is Nothing. Any date, including the fixed design-time one,
          ' shows the field.
          If ContactShareInfoQuestionDate Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Contact1ShareInfoAllowed
  ''' </summary> 
  Public ReadOnly Property Contact1ShareInfoAllowed As Boolean Implements ILKPupilViewModel.Contact1ShareInfoAllowed
    Get
      ' False in design mode or with no model; otherwise the model's flag for the first contact.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, False, LKPupilModel.Contact1ShareInfoAllowed)
    End Get
  End Property

  ''' <summary>
  ''' Contact1ShareInfoAllowed Label
  ''' </summary> 
  Public ReadOnly Property Contact1ShareInfoAllowed_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Contact1ShareInfoAllowed", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed") ' "Contact 1Share Info Allowed"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Contact1ShareInfoAllowed Visible
  ''' </summary>
  Public ReadOnly Property Contact1ShareInfoAllowed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest
          ' Shown under UseLogicNoTest for both True and False.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Contact2ShareInfoAllowed
  ''' </summary> 
  Public ReadOnly Property Contact2ShareInfoAllowed As Boolean Implements ILKPupilViewModel.Contact2ShareInfoAllowed
    Get
      ' False in design mode or with no model; otherwise the model's flag for the second contact.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, False, LKPupilModel.Contact2ShareInfoAllowed)
    End Get
  End Property

  ''' <summary>
  ''' Contact2ShareInfoAllowed Label
  ''' </summary> 
  Public ReadOnly Property Contact2ShareInfoAllowed_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Contact2ShareInfoAllowed", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed") ' "Contact 2Share Info Allowed"
      End If
      Return sResult
    End Get
  End Property
  ''' <summary>
  ''' Contact2ShareInfoAllowed Visible
  ''' </summary>
  Public ReadOnly Property Contact2ShareInfoAllowed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest
          ' Shown under UseLogicNoTest for both True and False.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' NationalityCode
  ''' </summary> 
  Public ReadOnly Property NationalityCode As String Implements ILKPupilViewModel.NationalityCode
    Get
      ' Returned as the model stores it, with no lookup or translation of the code.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(NationalityCode Value)", LKPupilModel.NationalityCode)
    End Get
  End Property

  ''' <summary>
  ''' NationalityCode Label
  ''' </summary> 
  Public ReadOnly Property NationalityCode_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("NationalityCode", sResult) Then
        sResult = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code") ' "Nationality Code"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' NationalityCode Visible
  ''' </summary>
  Public ReadOnly Property NationalityCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("NationalityCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the field under UseLogicNoTest.
          If NationalityCode = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' EthnicGroup
  ''' </summary> 
  Public ReadOnly Property EthnicGroup As Guid? Implements ILKPupilViewModel.EthnicGroup
    Get
      ' Same nullable-Guid fallback as the other Guid? fields, reading the model's EthnicGroup.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.EthnicGroup)
    End Get
  End Property

  ''' <summary>
  ''' EthnicGroup Label
  ''' </summary> 
  Public ReadOnly Property EthnicGroup_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("EthnicGroup", sResult) Then
        sResult = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group") ' "Ethnic Group"
      End If
      Return sResult
    End Get
  End Property
  ''' <summary>
  ''' EthnicGroup Visible
  ''' </summary>
  Public ReadOnly Property EthnicGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EthnicGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Hidden under UseLogicNoTest only when EthnicGroup has no value.
          If EthnicGroup Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' DOB
  ''' </summary> 
  Public ReadOnly Property DOB As Date? Implements ILKPupilViewModel.DOB
    Get
      ' Uses the same Date? pattern as ContactShareInfoQuestionDate: the model's value, or a fixed
      ' CDate result in design mode or with no model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, CDate("01-Jan-2000"), LKPupilModel.DOB)
    End Get
  End Property
  ''' <summary>
  ''' DOB_Formatted
  ''' </summary> 

  Public ReadOnly Property DOB_Formatted As String
    Get
      Dim sResult = ""
      ' Check if user wants to override
      If Not UserGetFormattedValue("DOB", sResult) Then
        ' A DOB of Nothing leaves the empty string in place.
        If DOB IsNot Nothing Then
          ' Uses the same dd-MMM-yy pattern and UI culture as
          ' ContactShareInfoQuestionDate_Formatted. Only two year digits are shown, so two dates
          ' exactly a century apart format identically.
          sResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
        End If
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' DOB Label
  ''' </summary> 
  Public ReadOnly Property DOB_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("DOB", sResult) Then
        sResult = EnsembleViewModel.GetTextString("DOB", "DOB") ' "DOB"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' DOB Visible
  ''' </summary>
  Public ReadOnly Property DOB_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DOB")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Hidden only when DOB is Nothing.
          If DOB Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Gender
  ''' </summary> 
  Public ReadOnly Property Gender As String Implements ILKPupilViewModel.Gender
    Get
      ' A single-letter code. Design mode and a missing model use "F", which Gender_Formatted
      ' shows as "Female".
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "F", LKPupilModel.Gender)
    End Get
  End Property
  ''' <summary>
  ''' Gender_Formatted
  ''' </summary> 

  Public ReadOnly Property Gender_Formatted As String
    Get
      Dim sResult = ""
      ' An override reported by UserGetFormattedValue for 'Gender' bypasses the code table.
      If Not UserGetFormattedValue("Gender", sResult) Then
        If Gender Is Nothing Then
          sResult = ""
        Else
          ' Translates the four known codes "F", "M", "R" and "T" to display text. Any other code
          ' falls to Case Else and formats as "", while the raw code still drives Gender_Visible.
          Select Case Gender
            Case "F"
              sResult = "Female"
            Case "M"
              sResult = "Male"
            Case "R"
              sResult = "Rather no say"
            Case "T"
              sResult = "Trans Gender"
            Case Else
              sResult = ""
          End Select
        End If
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Gender Label
  ''' </summary> 
  Public ReadOnly Property Gender_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Gender", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Gender", "Gender") ' "Gender"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Gender Visible
  ''' </summary>
  Public ReadOnly Property Gender_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Gender")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Visibility looks at the raw code, so an unrecognised non-empty code is shown even
          ' though its formatted text is empty.
          If Gender = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' FirstName
  ''' </summary> 
  Public ReadOnly Property FirstName As String Implements ILKPupilViewModel.FirstName
    Get
      ' GetAbbrv and GetDisplayName read FirstName from LKPupilModel directly, so they do not go
      ' through this property or its design-mode fallback.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(FirstName Value)", LKPupilModel.FirstName)
    End Get
  End Property

  ''' <summary>
  ''' FirstName Label
  ''' </summary> 
  Public ReadOnly Property FirstName_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("FirstName", sResult) Then
        sResult = EnsembleViewModel.GetTextString("FirstName", "First Name") ' "First Name"
      End If
      Return sResult
    End Get
  End Property
  ''' <summary>
  ''' FirstName Visible
  ''' </summary>
  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the first name under UseLogicNoTest.
          If FirstName = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' AddressLine1
  ''' </summary> 
  Public ReadOnly Property AddressLine1 As String Implements ILKPupilViewModel.AddressLine1
    Get
      ' The fixed text '(AddressLine1 Value)' is returned in design mode or with no model;
      ' otherwise the model's string.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(AddressLine1 Value)", LKPupilModel.AddressLine1)
    End Get
  End Property

  ''' <summary>
  ''' AddressLine1 Label
  ''' </summary> 
  Public ReadOnly Property AddressLine1_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("AddressLine1", sResult) Then
        sResult = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1") ' "Address Line 1"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' AddressLine1 Visible
  ''' </summary>
  Public ReadOnly Property AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the line under UseLogicNoTest.
          If AddressLine1 = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' AddressLine2
  ''' </summary> 
  Public ReadOnly Property AddressLine2 As String Implements ILKPupilViewModel.AddressLine2
    Get
      ' The fixed text '(AddressLine2 Value)' is returned in design mode or with no model;
      ' otherwise the model's string.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(AddressLine2 Value)", LKPupilModel.AddressLine2)
    End Get
  End Property

  ''' <summary>
  ''' AddressLine2 Label
  ''' </summary> 
  Public ReadOnly Property AddressLine2_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("AddressLine2", sResult) Then
        sResult = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2") ' "Address Line 2"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' AddressLine2 Visible
  ''' </summary>
  Public ReadOnly Property AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Each address part is tested on its own, so an empty second line can be hidden while
          ' the first stays visible.
          If AddressLine2 = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Town
  ''' </summary> 
  Public ReadOnly Property Town As String Implements ILKPupilViewModel.Town
    Get
      ' The fixed text '(Town Value)' is returned in design mode or with no model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(Town Value)", LKPupilModel.Town)
    End Get
  End Property

  ''' <summary>
  ''' Town Label
  ''' </summary> 
  Public ReadOnly Property Town_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Town", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Town", "Town") ' "Town"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Town Visible
  ''' </summary>
  Public ReadOnly Property Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the town under UseLogicNoTest.
          If Town = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' County
  ''' </summary> 
  Public ReadOnly Property County As String Implements ILKPupilViewModel.County
    Get
      ' The fixed text '(County Value)' is returned in design mode or with no model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(County Value)", LKPupilModel.County)
    End Get
  End Property

  ''' <summary>
  ''' County Label
  ''' </summary> 
  Public ReadOnly Property County_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("County", sResult) Then
        sResult = EnsembleViewModel.GetTextString("County", "County") ' "County"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' County Visible
  ''' </summary>
  Public ReadOnly Property County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("County")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the county under UseLogicNoTest.
          If County = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' PostCode
  ''' </summary> 
  Public ReadOnly Property PostCode As String Implements ILKPupilViewModel.PostCode
    Get
      ' The post code is returned as stored, with no format check or normalisation.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(PostCode Value)", LKPupilModel.PostCode)
    End Get
  End Property

  ''' <summary>
  ''' PostCode Label
  ''' </summary> 
  Public ReadOnly Property PostCode_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("PostCode", sResult) Then
        sResult = EnsembleViewModel.GetTextString("PostCode", "Post Code") ' "Post Code"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' PostCode Visible
  ''' </summary>
  Public ReadOnly Property PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the post code under UseLogicNoTest.
          If PostCode = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' CountryCode
  ''' </summary> 
  Public ReadOnly Property CountryCode As String Implements ILKPupilViewModel.CountryCode
    Get
      ' Returned as the model stores it, with no lookup of the code.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(CountryCode Value)", LKPupilModel.CountryCode)
    End Get
  End Property

  ''' <summary>
  ''' CountryCode Label
  ''' </summary> 
  Public ReadOnly Property CountryCode_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("CountryCode", sResult) Then
        sResult = EnsembleViewModel.GetTextString("CountryCode", "Country Code") ' "Country Code"
      End If
      Return sResult
    End Get
  End Property
  ''' <summary>
  ''' CountryCode Visible
  ''' </summary>
  Public ReadOnly Property CountryCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the country code under UseLogicNoTest.
          If CountryCode = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Email
  ''' </summary> 
  Public ReadOnly Property Email As String Implements ILKPupilViewModel.Email
    Get
      ' The email text is returned as stored, with no format check.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(Email Value)", LKPupilModel.Email)
    End Get
  End Property

  ''' <summary>
  ''' Email Label
  ''' </summary> 
  Public ReadOnly Property Email_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Email", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Email", "Email") ' "Email"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Email Visible
  ''' </summary>
  Public ReadOnly Property Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the email under UseLogicNoTest.
          If Email = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Mobile1
  ''' </summary> 
  Public ReadOnly Property Mobile1 As String Implements ILKPupilViewModel.Mobile1
    Get
      ' The fixed text '(Mobile1 Value)' is returned in design mode or with no model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(Mobile1 Value)", LKPupilModel.Mobile1)
    End Get
  End Property

  ''' <summary>
  ''' Mobile1 Label
  ''' </summary> 
  Public ReadOnly Property Mobile1_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Mobile1", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1") ' "Mobile 1"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Mobile1 Visible
  ''' </summary>
  Public ReadOnly Property Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the number under UseLogicNoTest.
          If Mobile1 = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' LandLine1
  ''' </summary> 
  Public ReadOnly Property LandLine1 As String Implements ILKPupilViewModel.LandLine1
    Get
      ' The fixed text '(LandLine1 Value)' is returned in design mode or with no model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, "(LandLine1 Value)", LKPupilModel.LandLine1)
    End Get
  End Property

  ''' <summary>
  ''' LandLine1 Label
  ''' </summary> 
  Public ReadOnly Property LandLine1_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("LandLine1", sResult) Then
        sResult = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1") ' "Land Line 1"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' LandLine1 Visible
  ''' </summary>
  Public ReadOnly Property LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Empty or Nothing hides the number under UseLogicNoTest.
          If LandLine1 = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' ZendevioContactID
  ''' </summary> 
  Public ReadOnly Property ZendevioContactID As Guid? Implements ILKPupilViewModel.ZendevioContactID
    Get
      ' Same nullable-Guid fallback as the other Guid? fields, reading the model's
      ' ZendevioContactID.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKPupilModel.ZendevioContactID)
    End Get
  End Property

  ''' <summary>
  ''' ZendevioContactID Label
  ''' </summary> 
  Public ReadOnly Property ZendevioContactID_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("ZendevioContactID", sResult) Then
        sResult = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID") ' "Zendevio Contact ID"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' ZendevioContactID Visible
  ''' </summary>
  Public ReadOnly Property ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest

          ' Hidden under UseLogicNoTest only when ZendevioContactID has no value.
          If ZendevioContactID Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' BlockAllCommunication
  ''' </summary> 
  Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKPupilViewModel.BlockAllCommunication
    Get
      ' Only exposes the model's flag; nothing in this class acts on it. False in design mode or
      ' with no model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, False, LKPupilModel.BlockAllCommunication)
    End Get
  End Property

  ''' <summary>
  ''' BlockAllCommunication Label
  ''' </summary> 
  Public ReadOnly Property BlockAllCommunication_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("BlockAllCommunication", sResult) Then
        sResult = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication") ' "Block All Communication"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' BlockAllCommunication Visible
  ''' </summary>
  Public ReadOnly Property BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest
          ' Shown under UseLogicNoTest for both True and False.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Archive
  ''' </summary> 
  Public Overrides ReadOnly Property Archive As Boolean
    Get
      ' Overrides the base class's Archive, so any caller reading Archive through the base type
      ' gets this pupil's flag. False in design mode or with no model.
      Return If(Bootstrapper.isDesignMode OrElse LKPupilModel Is Nothing, False, LKPupilModel.Archive)
    End Get
  End Property

  ''' <summary>
  ''' Archive Label
  ''' </summary> 
  Public ReadOnly Property Archive_Label As String
    Get
      Dim sResult As String = ""
      If Not UserGetLabelDsc("Archive", sResult) Then
        sResult = EnsembleViewModel.GetTextString("Archive", "Archive") ' "Archive"
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Archive Visible
  ''' </summary>
  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseLogicNoTest
          ' Shown under UseLogicNoTest for both True and False.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' AbbrvDsc
  ''' </summary> 
  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      ' GetAbbrv is tried first. Only when it returns an empty string is an abbreviation computed
      ' from DisplayName via CoreFunctions.GetAbbreviation.
      Dim sResult = GetAbbrv()
      If sResult = "" Then
        ' Otherwise we will create
        sResult = CoreFunctions.GetAbbreviation(DisplayName)
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' DisplayName
  ''' </summary> 
  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' Delegates to GetDisplayName, so an override of GetDisplayName changes DisplayName and,
      ' through the AbbrvDsc fallback, the source of the abbreviation as well.
      Dim sResult = GetDisplayName()
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Returns the abbreviated text string either FirstName Initial + LastName Initial, LastName Initial or *
  ''' </summary>
  Public Overrides Function GetAbbrv() As String
    ' Reads LKPupilModel directly, without the design-mode or Nothing fallback the field
    ' properties use, so it expects a model to be assigned. The VB <> operator treats Nothing like
    ' "", so a Nothing name counts as missing. For example, FirstName "alpha" and LastName "beta"
    ' give "AB".
    If LKPupilModel.FirstName <> "" AndAlso LKPupilModel.LastName <> "" Then
      ' First takes the first character of each name, and ToUpper uses the current culture. The
      ' two initials are joined with no separator or dot.
      Return LKPupilModel.FirstName.First.ToString.ToUpper & LKPupilModel.LastName.First.ToString.ToUpper
    ElseIf LKPupilModel.LastName <> "" Then
      ' A last name without a first name gives one initial; for example, LastName "beta" gives
      ' "B".
      Return LKPupilModel.LastName.First.ToString.ToUpper
    Else
      ' A missing last name gives "*" even when FirstName is set, because the first-name initial
      ' is used only together with a last name.
      Return "*"
    End If
  End Function

  ''' <summary>
  ''' returns the Display Name property
  ''' </summary>
  Public Overrides Function GetDisplayName() As String
    ' Joins the names with a single space and no trimming. FirstName "alpha" and LastName "beta"
    ' give "alpha beta", and a missing first name gives " beta" with a leading space, since &
    ' turns a Nothing part into an empty string. Like GetAbbrv, it reads LKPupilModel directly and
    ' expects a model to be assigned.
    Return LKPupilModel.FirstName & " " & LKPupilModel.LastName
  End Function

  ''' <summary>
  ''' Loads one pupil by key and makes it this view model's data. The ID parameter shadows the
  ''' class's ID property, so inside the method ID is the caller's key, not the current model's. A
  ''' new PupilProxy is created on each call, and PupilLookupItemAsync receives False as its second
  ''' argument.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)


    ' Declare result
    Dim replyContext As Models.ServerLKModelReplyContext(Of Models.LKPupilModel)

    ' Use proxy
    Dim proxy As New PupilProxy

    ' Get Pupil as a model
    replyContext = Await proxy.PupilLookupItemAsync(ID, False)

    ' On failure the proxy's reply is converted and returned, and LKPupilModel is left as it was.
    ' The getters keep showing the previous pupil, or the fixed values if none was loaded.
    If replyContext.Success = False Then
      Return replyContext.ToServerReplyContext
    End If

    With replyContext
      ' Replacing LKPupilModel is the only state change. Every getter reads through it, so all
      ' values, visibility flags and formatted text reflect the new pupil on their next read.
      LKPupilModel = .Model
    End With

    ' Success is reported with a freshly constructed ServerReplyContext rather than the proxy's
    ' reply. Callers get no pupil data from it and read the loaded pupil through this instance's
    ' properties.
    Return New ServerReplyContext

  End Function


End Class
