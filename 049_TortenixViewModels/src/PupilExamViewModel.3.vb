' Exposes the columns of a linked pupil record on the exam view model so a form can bind to them.
' Each column gets a value property that reads through PupilID_PupilLK and writes into its
' LKPupilModel, plus a _Label property and, for most columns, a _Visible property; two columns
' also get _Formatted text. Labels, formatted text and visibility first consult the user-code
' hooks UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, and fall back to
' built-in defaults only when a hook declines. Every value property depends on PupilID_PupilLK
' being set: until it is, reads yield Nothing, False or zero and writes are dropped. In designer
' mode reads return fixed placeholders without touching the lookup.
Imports Tortenix.Core

Partial Public Class PupilExamViewModel
    Inherits Core.ViewModels.ListModifyItemBaseViewModel

#Region "LINK FIELDS"

#Region "OVERRIDABLE FIELDS"

    ''' <summary>
    ''' Visibility follows the same three-way rule as the other text _Visible properties. asTrue and
    ''' asFalse from the hook decide outright. Under asDefault, a display-mode view hides the field
    ''' when PupilID_DietaryNeeds compares equal to an empty string, and any other view mode shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        If PupilID_DietaryNeeds = "" Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any CheckVisibilityEnum value other than the three handled cases hides the field
                ' rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the MedicalNotes column of tblPupil with a MaxLength of
    ''' 10000. The accessors below do not check the length themselves.
    ''' </summary>
    <Core.VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public Property PupilID_MedicalNotes As String
        Get
            ' Designer mode short-circuits before the lookup is read, so design surfaces show
            ' placeholder text instead of needing a loaded pupil.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return "(MedicalNotes Value)" : End If
            ' With no linked pupil loaded, the getter yields Nothing instead of failing on a null
            ' lookup.
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Reads come from PupilID_PupilLK itself, while the setter writes to
                ' PupilID_PupilLK.LKPupilModel. A change to how either side is reached has to be
                ' mirrored on the other, or edits and displayed values can diverge.
                Return PupilID_PupilLK.MedicalNotes
            End If
        End Get
        Set(ByVal value As String)
            ' When no pupil is linked the assignment is silently discarded, so a value set before
            ' the lookup is loaded is lost and no error is raised.
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.MedicalNotes = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim strVal As String = ""
            ' UserGetLabelDsc gets the first say. When it returns True, strVal is returned as the
            ' hook left it, which stays empty unless the hook fills it. When it returns False, the
            ' text comes from the shared text lookup.
            If UserGetLabelDsc("PupilID_MedicalNotes", strVal) = False Then
                ' The text key is the bare column name, while the hook above is asked with the
                ' full PupilID_ property name. The second argument is the English text used when
                ' the key has no entry.
                strVal = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            ' The hook is keyed by the full property name, so user code can force this field on or
            ' off independently of its value.
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In VB, a String compared with "" is also True when the string is
                        ' Nothing. For example, MedicalNotes of Nothing or "" in Display mode
                        ' hides the field, while in Edit mode the same pupil shows the field so it
                        ' can be filled in.
                        If PupilID_MedicalNotes = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same tblPupil column binding as MedicalNotes, with a MaxLength of 10000 on the XML text.
    ''' </summary>
    <Core.VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public Property PupilID_MedicalInformationXML As String
        Get
            ' The placeholder is plain text, not XML, so anything that parses the value at design
            ' time sees it as such.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return "(MedicalInformationXML Value)" : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The unformatted XML is returned here; display formatting is left to the
                ' _Formatted property below.
                Return PupilID_PupilLK.MedicalInformationXML
            End If
        End Get
        Set(ByVal value As String)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.MedicalInformationXML = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim strVal As String = ""
            ' User code may supply the formatted text through UserGetFormattedValue. Otherwise the
            ' raw value goes to Core.CoreFunctions.FormatXMLContent, including when it is Nothing
            ' because no pupil is linked.
            If UserGetFormattedValue("PupilID_MedicalInformationXML", strVal) = False Then
                strVal = Core.CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_MedicalInformationXML", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            ' Visibility tests the raw XML, not the formatted text, so the decision does not
            ' depend on what FormatXMLContent produces.
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nothing and "" both count as empty here, so an unlinked pupil in Display
                        ' mode hides the field.
                        If PupilID_MedicalInformationXML = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' UPID is bound to tblPupil with a MaxLength of 50.
    ''' </summary>
    <Core.VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public Property PupilID_UPID As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return "(UPID Value)" : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Passed straight through with no trimming or case change, so the visibility test
                ' below sees exactly what is stored.
                Return PupilID_PupilLK.UPID
            End If
        End Get
        Set(ByVal value As String)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.UPID = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim strVal As String = ""
            ' Hook first, then the text lookup keyed by "UPID", whose fallback text is identical
            ' to the key.
            If UserGetLabelDsc("PupilID_UPID", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("UPID", "UPID")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A UPID of Nothing or "" hides the field in Display mode only.
                        If PupilID_UPID = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column: the getter reports False both in designer mode and when no pupil is linked,
    ''' so an unlinked pupil cannot be told apart from a stored False.
    ''' </summary>
    <Core.VSEditor("tblPupil", "FreeSchoolMeals")>
    Public Property PupilID_FreeSchoolMeals As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return False : End If
            If PupilID_PupilLK Is Nothing Then
                Return False
            Else
                Return PupilID_PupilLK.FreeSchoolMeals
            End If
        End Get
        Set(ByVal value As Boolean)
            ' As with the text columns, setting the flag without a linked pupil has no effect.
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.FreeSchoolMeals = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
        Get
            Dim strVal As String = ""
            ' Label resolution matches the other columns: hook result if it returns True, else the
            ' text keyed "FreeSchoolMeals".
            If UserGetLabelDsc("PupilID_FreeSchoolMeals", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    ' The display-mode branch is empty, because a Boolean has no blank state to
                    ' test. Under asDefault the field is therefore shown in every view mode,
                    ' unlike the text fields.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' SEN is bound to tblPupil with a MaxLength of 4, so it holds a short code rather than free
    ''' text.
    ''' </summary>
    <Core.VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public Property PupilID_SEN As String
        Get
            ' The design-time placeholder is longer than the MaxLength of 4. That is harmless only
            ' because it is returned for display and never written back.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return "(SEN Value)" : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.SEN
            End If
        End Get
        Set(ByVal value As String)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.SEN = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_SEN", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("SEN", "SEN")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A blank or missing SEN hides the field in Display mode; in edit modes it
                        ' stays visible for entry.
                        If PupilID_SEN = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as FreeSchoolMeals: False for designer mode, for no linked pupil, and for a
    ''' stored False.
    ''' </summary>
    <Core.VSEditor("tblPupil", "LookedAfterChild")>
    Public Property PupilID_LookedAfterChild As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return False : End If
            If PupilID_PupilLK Is Nothing Then
                Return False
            Else
                Return PupilID_PupilLK.LookedAfterChild
            End If
        End Get
        Set(ByVal value As Boolean)
            If PupilID_PupilLK IsNot Nothing Then
                ' The write lands on LKPupilModel and is discarded when PupilID_PupilLK is
                ' Nothing.
                PupilID_PupilLK.LKPupilModel.LookedAfterChild = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    ' Empty display-mode branch: under asDefault this flag is always visible,
                    ' whatever its value.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Another Boolean column of tblPupil with the same read/write path and the same False default.
    ''' </summary>
    <Core.VSEditor("tblPupil", "Adult")>
    Public Property PupilID_Adult As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return False : End If
            If PupilID_PupilLK Is Nothing Then
                Return False
            Else
                Return PupilID_PupilLK.Adult
            End If
        End Get
        Set(ByVal value As Boolean)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.Adult = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_Adult", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("Adult", "Adult")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    ' As with the other Boolean flags, only the hook can hide this field;
                    ' asDefault always shows it.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DisabilityNote is bound to tblPupil with a MaxLength of 10000.
    ''' </summary>
    <Core.VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public Property PupilID_DisabilityNote As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return "(DisabilityNote Value)" : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' A missing pupil and an unset note both come back as Nothing, so callers cannot
                ' distinguish them.
                Return PupilID_PupilLK.DisabilityNote
            End If
        End Get
        Set(ByVal value As String)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.DisabilityNote = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nothing or "" in Display mode hides the note.
                        If PupilID_DisabilityNote = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid column. Disability1 to Disability8 share one pattern in which Nothing means no
    ''' value is recorded, and an unlinked pupil also yields Nothing.
    ''' </summary>
    <Core.VSEditor("tblPupil", "Disability1")>
    Public Property PupilID_Disability1 As Guid?
        Get
            ' Designer mode returns a fixed parsed GUID rather than Nothing, so the visibility
            ' check below sees a value and shows the field on design surfaces.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' The Guid? is returned as stored, with no lookup of any description for it here.
                Return PupilID_PupilLK.Disability1
            End If
        End Get
        Set(ByVal value As Guid?)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.Disability1 = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_Disability1", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nullable fields test Is Nothing instead of comparing with "". Any stored
                        ' GUID, whatever its value, keeps the field visible in Display mode, and
                        ' only an absent value hides it.
                        If PupilID_Disability1 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern as Disability1, mapped to the Disability2 column.
    ''' </summary>
    <Core.VSEditor("tblPupil", "Disability2")>
    Public Property PupilID_Disability2 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Disability2
            End If
        End Get
        Set(ByVal value As Guid?)
            If PupilID_PupilLK IsNot Nothing Then
                ' Assigning Nothing clears the value on the linked model; assigning with no linked
                ' pupil does nothing at all.
                PupilID_PupilLK.LKPupilModel.Disability2 = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_Disability2", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Hidden in Display mode only when no GUID is stored or no pupil is
                        ' linked.
                        If PupilID_Disability2 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern, mapped to Disability3.
    ''' </summary>
    <Core.VSEditor("tblPupil", "Disability3")>
    Public Property PupilID_Disability3 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Disability3
            End If
        End Get
        Set(ByVal value As Guid?)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.Disability3 = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim strVal As String = ""
            ' The fallback label text adds a space before the digit, while the lookup key does
            ' not.
            If UserGetLabelDsc("PupilID_Disability3", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Display mode hides the field when the value is Nothing, whether it is
                        ' unset or there is no linked pupil.
                        If PupilID_Disability3 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern, mapped to Disability4.
    ''' </summary>
    <Core.VSEditor("tblPupil", "Disability4")>
    Public Property PupilID_Disability4 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Disability4
            End If
        End Get
        Set(ByVal value As Guid?)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.Disability4 = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_Disability4", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Only an absent value hides the field; the hook can still override with
                        ' asTrue or asFalse.
                        If PupilID_Disability4 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern, mapped to Disability5.
    ''' </summary>
    <Core.VSEditor("tblPupil", "Disability5")>
    Public Property PupilID_Disability5 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Disability5
            End If
        End Get
        Set(ByVal value As Guid?)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.Disability5 = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_Disability5", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Display-mode hiding rule identical to the other Disability slots.
                        If PupilID_Disability5 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern, mapped to Disability6.
    ''' </summary>
    <Core.VSEditor("tblPupil", "Disability6")>
    Public Property PupilID_Disability6 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Disability6
            End If
        End Get
        Set(ByVal value As Guid?)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.Disability6 = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_Disability6", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nothing hides the field in Display mode; edit modes always show it under
                        ' asDefault.
                        If PupilID_Disability6 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern, mapped to Disability7.
    ''' </summary>
    <Core.VSEditor("tblPupil", "Disability7")>
    Public Property PupilID_Disability7 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Disability7
            End If
        End Get
        Set(ByVal value As Guid?)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.Disability7 = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_Disability7", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Display-mode hiding depends only on whether a GUID is present.
                        If PupilID_Disability7 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern for the last slot, Disability8.
    ''' </summary>
    <Core.VSEditor("tblPupil", "Disability8")>
    Public Property PupilID_Disability8 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Disability8
            End If
        End Get
        Set(ByVal value As Guid?)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.Disability8 = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_Disability8", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' As for the other slots, an absent value hides the field only in Display
                        ' mode.
                        If PupilID_Disability8 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Int32 column, which is not nullable.
    ''' </summary>
    <Core.VSEditor("tblPupil", "SchoolYearOffset")>
    Public Property PupilID_SchoolYearOffset As Int32
        Get
            ' The design-time value is 1 rather than 0, so the visibility rule below does not hide
            ' the field on design surfaces.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return 1 : End If
            If PupilID_PupilLK Is Nothing Then
                ' For an Int32, returning Nothing yields 0, so an unlinked pupil reads as offset
                ' 0.
                Return Nothing
            Else
                Return PupilID_PupilLK.SchoolYearOffset
            End If
        End Get
        Set(ByVal value As Int32)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.SchoolYearOffset = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_SchoolYearOffset", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Comparing an Int32 with Nothing compares it with 0. In Display mode an
                        ' offset of 0 hides the field, while -1 or 2 keep it visible. An unlinked
                        ' pupil also reads 0 and is hidden.
                        If PupilID_SchoolYearOffset = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' BeenInCare holds a one-character code (MaxLength 1) that the _Formatted property below turns
    ''' into text.
    ''' </summary>
    <Core.VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public Property PupilID_BeenInCare As String
        Get
            ' The design-time code "N" is one the formatter recognises, so designers show "No".
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return "N" : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.BeenInCare
            End If
        End Get
        Set(ByVal value As String)
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.BeenInCare = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim strVal As String = ""
            ' UserGetFormattedValue can replace the mapping entirely; the built-in mapping runs
            ' only when the hook returns False.
            If UserGetFormattedValue("PupilID_BeenInCare", strVal) = False Then
                ' Nothing, for example with no linked pupil, gives empty text before the Select is
                ' reached.
                If PupilID_BeenInCare Is Nothing Then
                    strVal = ""
                Else
                    ' The mapping matches the stored single letters: "N" gives "No", "Y" gives
                    ' "Yes", and "P" gives the prefer-not-to-say text.
                    Select Case PupilID_BeenInCare
                        Case "N"
                            strVal = "No"
                        Case "P"
                            strVal = "Prefer no to say"
                        Case "Y"
                            strVal = "Yes"
                        ' Any other code, including "", formats to empty text rather than echoing
                        ' the raw value.
                        Case Else
                            strVal = ""
                    End Select
                End If
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_BeenInCare", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Visibility tests the raw code, not the formatted text. A stored "X"
                        ' formats to "" yet stays visible, while Nothing or "" is hidden in
                        ' Display mode.
                        If PupilID_BeenInCare = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TimeInCare is free text bound to tblPupil with a MaxLength of 50.
    ''' </summary>
    <Core.VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public Property PupilID_TimeInCare As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return "(TimeInCare Value)" : End If
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.TimeInCare
            End If
        End Get
        Set(ByVal value As String)
            If PupilID_PupilLK IsNot Nothing Then
                ' Stored as given; no parsing of the text into a duration happens here.
                PupilID_PupilLK.LKPupilModel.TimeInCare = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim strVal As String = ""
            If UserGetLabelDsc("PupilID_TimeInCare", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
            End If
            Return strVal
        End Get
    End Property
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.asDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Blank or missing text hides the field in Display mode only.
                        If PupilID_TimeInCare = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column with the same False default for designer mode and for an unlinked pupil as
    ''' the other flags.
    ''' </summary>
    <Core.VSEditor("tblPupil", "YoungCarer")>
    Public Property PupilID_YoungCarer As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then : Return False : End If
            If PupilID_PupilLK Is Nothing Then
                Return False
            Else
                Return PupilID_PupilLK.YoungCarer
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Writes are dropped when no pupil is linked, as for every column here.
            If PupilID_PupilLK IsNot Nothing Then
                PupilID_PupilLK.LKPupilModel.YoungCarer = value
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim strVal As String = ""
            ' Hook first; otherwise the text keyed "YoungCarer", with "Young Carer" as the
            ' fallback.
            If UserGetLabelDsc("PupilID_YoungCarer", strVal) = False Then
                strVal = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
            End If
            Return strVal
        End Get
    End Property
#End Region

#End Region

End Class
