' Exposes read-only, display-ready fields for a purchase screen, drawn from three lookup objects:
' an invoice line (Term6InvoiceLineID_DLInvoiceLineLK), a form record
' (AdditionalInformationForm_TortenixFormLK) and a pupil record (PupilID_PupilLK). Each value
' property reads one member of its lookup, or returns a fixed placeholder in design mode. Its
' companion Label, Visible and sometimes Formatted properties are built on that value. Label and
' Formatted first give the user-code hooks UserGetLabelDsc and UserGetFormattedValue the chance to
' answer, and use a built-in fallback only when the hook returns False. Visible asks
' UserCodeCheckVisibility first and, when it gets Notspecified, hides empty values only in Add
' mode.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

    ''' <summary>
    ''' Label pattern used by every _Label property here. labelDsc starts as an empty string and is
    ''' passed to the hook with the full prefixed field key. A True result skips the fallback, so
    ''' labelDsc is returned as the hook call leaves it. A False result replaces it with the
    ''' language string for the short key, using the given English text as the default. The hook key
    ''' keeps the prefix but the language key drops it, so fields with the same column name ask for
    ''' the same language entry.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_ActivityRate", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern used by the value-backed _Visible properties. Show and Hide from the hook
    ''' are final, and any result outside the three listed values falls to Case Else and hides the
    ''' field. Notspecified applies the default rule: in Add mode the field shows only when it holds
    ''' a value. In every other view mode the case ends without returning, and control reaches the
    ''' final Return True. Example: adding a record with no ActivityRate gives HasValue False, so
    ''' the field is hidden; the same empty value in another view mode is shown.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("Term6InvoiceLineID_ActivityRate")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the Add branch returns inside this case. Without it, Notspecified would
                    ' always fall through to the final Return True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.Term6InvoiceLineID_ActivityRate.HasValue
                Case Else
                    Return False
            End Select
            ' Reached only for Notspecified outside Add mode, because every other branch of the
            ' Select returns a value.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reads PupilID from the invoice line lookup. In design mode it returns a fixed Guid before
    ''' the lookup is touched, so no data has to be loaded for the field to render.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term6InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup is read once into a local, so the Nothing check and the member read both
            ' use the same object.
            Dim thisDLV = Me.Term6InvoiceLineID_DLInvoiceLineLK
            Return If(thisDLV Is Nothing, Nothing, thisDLV.PupilID)
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_PupilID_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_PupilID", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_PupilID_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("Term6InvoiceLineID_PupilID")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' HasValue on the nullable result decides Add-mode visibility. When adding,
                    ' the field hides whenever this property yields no value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.Term6InvoiceLineID_PupilID.HasValue
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' String values taken from the invoice line return Nothing when the lookup is missing, because
    ''' the If takes the String type of Reference. In design mode the bracketed placeholder is
    ''' returned instead, so the field visibly shows text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term6InvoiceLineID_Reference As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
            Dim thisDLV = Me.Term6InvoiceLineID_DLInvoiceLineLK
            Return If(thisDLV Is Nothing, Nothing, thisDLV.Reference)
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Reference_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Reference", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("Reference", "Reference") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Reference_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("Term6InvoiceLineID_Reference")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB's <> on strings treats Nothing as equal to an empty string. A missing
                    ' lookup and a blank Reference therefore both count as empty here, and both
                    ' hide the field in Add mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.Term6InvoiceLineID_Reference <> ""
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same lookup pattern as Reference, reading CalculationDsc from the same invoice line. A
    ''' missing line gives Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term6InvoiceLineID_CalculationDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"
            Dim thisDLV = Me.Term6InvoiceLineID_DLInvoiceLineLK
            Return If(thisDLV Is Nothing, Nothing, thisDLV.CalculationDsc)
        End Get
    End Property

    ''' <summary>
    ''' The language key is CalculationDsc but the English default is "Calculation", so the default
    ''' label differs from the column name.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_CalculationDsc", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("Term6InvoiceLineID_CalculationDsc")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with Reference, Nothing and "" are both treated as empty. When adding, an
                    ' invoice line without a calculation description hides this field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.Term6InvoiceLineID_CalculationDsc <> ""
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Form description comes from the form lookup rather than the invoice line. A missing form
    ''' record yields Nothing, which the Visible check below treats the same as an empty
    ''' description.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TortenixFormDsc Value)"
            Dim thisLK = Me.AdditionalInformationForm_TortenixFormLK
            Return If(thisLK Is Nothing, Nothing, thisLK.TortenixFormDsc)
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                ' The fallback label for the form description is "Tortenix Form", looked up under
                ' the short key TortenixFormDsc.
                labelDsc = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.AdditionalInformationForm_TortenixFormDsc <> ""
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Because the property returns Integer, the Nothing in the If becomes 0. A missing form record
    ''' therefore reads as type 0, which matches none of the named cases in the Formatted property.
    ''' Design mode returns 1.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim thisLK = Me.AdditionalInformationForm_TortenixFormLK
            Return If(thisLK Is Nothing, Nothing, thisLK.TortenixFormType)
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric form type into its display name when the hook returns False. Example: in
    ''' design mode the type is 1, which gives "Audition Application". A missing form (0), or any
    ''' value outside 1 to 8, gives an empty string.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", formattedValue) Then 'Step 1. Calls usercode and then sets formattedValue
                ' The value is read through the property above, so the design-mode placeholder and
                ' the missing-lookup 0 both feed this mapping.
                Select Case Me.AdditionalInformationForm_TortenixFormType 'Step 2. Override Formatuing if needed 
                    Case 1
                        formattedValue = "Audition Application"
                    Case 2
                        formattedValue = "Event Application"
                    Case 3
                        formattedValue = "Exam Application"
                    Case 4
                        formattedValue = "Group Application"
                    Case 5
                        formattedValue = "Tuition Application"
                    Case 6
                        formattedValue = "Hire Application"
                    Case 7
                        formattedValue = "Record Card"
                    Case 8
                        formattedValue = "Note Of Interest"
                    Case Else
                        ' Unknown types, including 0 from a missing form, produce an empty string
                        ' rather than a number.
                        formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing an Integer with Nothing compares it with 0. In Add mode the type
                    ' field therefore hides when no form type is set or no form record is loaded.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.AdditionalInformationForm_TortenixFormType <> Nothing
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The per-type visibility flags have no default rule of their own. Notspecified has no
    ''' statement, so control leaves the Select and reaches Return True. Each entry is therefore
    ''' shown unless the hook returns Hide or a value outside the listed three. Neither the current
    ''' form type nor the view mode is consulted.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the audition flag, keyed by EventApplication. Only the hook's answer can hide
    ''' it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Exam flag, following the same pattern. A Notspecified answer leaves it visible in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tuition flag. As with the others, the key string is the only thing that differs from the
    ''' neighbouring flags.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Last of the eight per-type flags, one for each name in the Formatted mapping above. Like the
    ''' others, it depends only on the hook's answer.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' For Boolean results, the If's Nothing becomes False. A missing form record therefore reads
    ''' the same as a stored False, and design mode also returns False.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim thisLK = Me.AdditionalInformationForm_TortenixFormLK
            Return If(thisLK Is Nothing, Nothing, thisLK.AllowTeacherToView)
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no Add-mode emptiness rule. Under Notspecified the case reads ViewMode
    ''' and then leaves the Select, so the field shows in every view mode unless the hook says
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim thisViewMode = Me.ViewMode
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Archive's label follows the hook-then-language rule, with "Archive" as both the language key
    ''' and the English default.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_Archive", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Like the Boolean fields, Archive under Notspecified falls through to Return True, so it is
    ''' shown in Add mode as well as in every other mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("AdditionalInformationForm_Archive")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim thisViewMode = Me.ViewMode
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Pupil number is read from the pupil lookup. As with the other Integer field, a missing pupil
    ''' gives 0 instead of Nothing, and design mode returns 1.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.PupilNo)
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_PupilNo", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("PupilID_PupilNo")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Because Nothing compares as 0, a pupil number of 0 hides the field in Add
                    ' mode, and that includes the case where no pupil is loaded.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.PupilID_PupilNo <> Nothing
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Last name is read from the pupil lookup even though its attribute names the table
    ''' tblContact. The value returns Nothing when no pupil is loaded.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.LastName)
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_LastName", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("PupilID_LastName")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When adding, a missing pupil or a blank last name hides the field. In other
                    ' view modes the field is shown even when empty.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.PupilID_LastName <> ""
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Dietary needs is a long text field (MaxLength 10000 in its attribute), read from the pupil
    ''' lookup with the same design-mode and Nothing handling as the other strings.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.DietaryNeeds)
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_DietaryNeeds", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("PupilID_DietaryNeeds")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Blank or missing dietary notes hide the field only in Add mode. In any other
                    ' view mode the field still shows with no text.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.PupilID_DietaryNeeds <> ""
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Medical notes follow the same pattern as dietary needs: a missing pupil gives Nothing, and
    ''' design mode gives a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.MedicalNotes)
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalNotes", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("PupilID_MedicalNotes")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.PupilID_MedicalNotes <> ""
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Raw medical information text as stored on the pupil. The Formatted property below is the one
    ''' that turns it into display text.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.MedicalInformationXML)
        End Get
    End Property

    ''' <summary>
    ''' When the hook returns False, the raw text is passed to CoreFunctions.FormatXMLContent. That
    ''' text may be Nothing when no pupil is loaded, and in design mode it is the bracketed
    ''' placeholder.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("PupilID_MedicalInformationXML", formattedValue) Then 'Step 1. Calls usercode and then sets formattedValue
                formattedValue = CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML) 'Step 2. Override Formatuing if needed 
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalInformationXML", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("PupilID_MedicalInformationXML")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visibility tests the raw string, not the formatted text. The Add-mode check
                    ' therefore depends only on whether any XML text is stored, not on what
                    ' formatting produces.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.PupilID_MedicalInformationXML <> ""
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' UPID is read from the pupil lookup, with MaxLength 50 in its attribute. It returns Nothing
    ''' when no pupil is loaded.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.UPID)
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_UPID", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                ' The language key and the English default are both "UPID", so an untranslated
                ' label shows the column name as it is.
                labelDsc = XperiosLanguage.GetLanguageString("UPID", "UPID") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("PupilID_UPID")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Add mode, an empty or missing UPID hides the field, using VB's equal
                    ' treatment of Nothing and "".
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return Me.PupilID_UPID <> ""
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' SEND is a Boolean read from the pupil lookup. A missing pupil reads as False, the same as a
    ''' stored False, and design mode returns False.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.SEND)
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_SEND", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("SEND", "SEND") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' As with the other Boolean pupil flags, a False value is not hidden in Add mode. Only the
    ''' hook can hide this field.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("PupilID_SEND")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim thisViewMode = Me.ViewMode
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern as SEND: no pupil loaded and a stored False cannot be told apart
    ''' through this property.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.LookedAfterChild)
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_LookedAfterChild", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Falls through to Return True under Notspecified in every view mode, so this flag is visible
    ''' by default.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("PupilID_LookedAfterChild")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim thisViewMode = Me.ViewMode
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Adult flag read from the pupil lookup. A missing lookup yields False rather than Nothing
    ''' because of the Boolean return type.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.Adult)
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_Adult", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("Adult", "Adult") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the Boolean-field rule: shown by default, hidden only when the hook
    ''' returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Dim usercodeResult = UserCodeCheckVisibility("PupilID_Adult")
            Select Case usercodeResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim thisViewMode = Me.ViewMode
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' DisabilityNote returns Nothing for a missing pupil and a bracketed placeholder in design
    ''' mode. Its label uses "Disability Note" as the English default when the hook returns False.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            Dim thisLK = Me.PupilID_PupilLK
            Return If(thisLK Is Nothing, Nothing, thisLK.DisabilityNote)
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_DisabilityNote", labelDsc) Then 'Step 1. Calls usercode and then sets Dsc
                labelDsc = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note") 'Step 2. Override Dsc if needed
            End If
            Return labelDsc
        End Get
    End Property

End Class
