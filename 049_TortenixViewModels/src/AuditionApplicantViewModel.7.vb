' Exposes one pupil record's columns to an audition applicant view as read-only properties. Each
' value is read through PupilID_PupilLK with null-conditional access, so a missing pupil gives
' Nothing, False or 0 instead of throwing. Most fields come as a group: a value property tagged
' with VSEditor naming its table, column and sometimes MaxLength, plus _Label and _Visible
' properties, and _Formatted for coded or date fields. The label, formatted and visibility getters
' first ask the user hooks UserGetLabelDsc, UserGetFormattedValue or UserCodeCheckVisibility, and
' use built-in rules only when the hook gives no answer. In design mode every value getter returns
' a fixed value and never reads PupilID_PupilLK.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports System.Data.SqlClient

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Caption for the Disability7 field. The hook result wins when it returns True; otherwise the
    ''' text comes from GetTextString using the bare column name as key and a spaced default.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Label() As String
        Get
            ' Starts empty so the variable holds a defined value before the hook may fill it.
            Dim foundStr As String = ""
            ' The key passed to the hook is the prefixed property name, while the fallback below
            ' uses the bare column name, so overrides and shared texts are looked up under
            ' different keys.
            If Not Me.UserGetLabelDsc("PupilID_Disability7", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Visibility rule shared by every _Visible property here: Hide gives False and Show gives
    ''' True. UseDefault shows the field in editable modes, but in ReadOnly mode only when it holds
    ''' a value. Any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible() As Boolean
        Get
            ' The hook is called once per read, so its answer is re-evaluated each time the
            ' binding queries visibility.
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Hides empty data only when it cannot be edited. An editable form still needs
                    ' the field so a value can be entered.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_Disability7.HasValue
                    Else
                        Return True
                    End If
                ' Covers any enum member not listed above, so an unexpected result hides the field
                ' rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the Disability8 column of tblPupil. The type is Guid?,
    ''' so "no value" is a distinct state that visibility checks through HasValue.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")> _
    Public Overloads ReadOnly Property PupilID_Disability8 As Guid?
        Get
            ' Design-time value returned before any lookup, so a designer never touches
            ' PupilID_PupilLK.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' If PupilID_PupilLK is Nothing, the ?. operator yields Nothing and the Guid? stays
            ' empty.
            Return PupilID_PupilLK?.Disability8
        End Get
    End Property

    ''' <summary>
    ''' Same label lookup pattern as Disability7: hook first, then GetTextString with key
    ''' "Disability8".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability8", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Visible follows the shared rule. In ReadOnly mode under UseDefault it depends on
    ''' PupilID_Disability8.HasValue.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Re-reads PupilID_Disability8, which walks PupilID_PupilLK again rather than
                    ' using a stored copy.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_Disability8.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column. A missing pupil and a stored zero both read as 0, so the two cases cannot be
    ''' told apart here.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")> _
    Public Overloads ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the read-only visibility check below
            ' would show the field.
            If Bootstrapper.isDesignMode Then Return 1
            ' If() collapses the Integer? produced by ?. to 0 when the pupil lookup is Nothing.
            Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
        End Get
    End Property

    ''' <summary>
    ''' Caption for SchoolYearOffset, hook first, then GetTextString with key "SchoolYearOffset".
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_SchoolYearOffset", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Uses the shared visibility rule, but "has a value" means non-zero here because the property
    ''' is a plain Integer.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An offset of exactly 0 hides the field in read-only mode, even when 0 is
                        ' the stored value. For example, an offset of -1 or 2 shows the field.
                        Return PupilID_SchoolYearOffset <> 0
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character code column (MaxLength 1) whose meaning is spelt out by
    ''' PupilID_BeenInCare_Formatted.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)> _
    Public Overloads ReadOnly Property PupilID_BeenInCare As String
        Get
            If Bootstrapper.isDesignMode Then Return "N"
            ' Returns Nothing when the pupil lookup is Nothing. Callers comparing with "" still
            ' treat that as empty, because VB string equality treats Nothing as "".
            Return PupilID_PupilLK?.BeenInCare
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter BeenInCare code into display text unless the UserGetFormattedValue hook
    ''' supplies its own. Nothing and unknown codes both give "".
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted() As String
        Get
            Dim formattedVal As String = ""
            ' When the hook returns True, the code mapping below is skipped entirely and the
            ' hook's text is returned.
            If Not Me.UserGetFormattedValue("PupilID_BeenInCare", formattedVal) Then
                ' Explicit Nothing check before the Select. Since Case Else also yields "", both
                ' paths end with an empty string.
                If PupilID_BeenInCare Is Nothing Then
                    formattedVal = ""
                Else
                    ' Matching is exact and case-sensitive under the default Option Compare
                    ' Binary. For example, "y" falls to Case Else and gives "", while "Y" gives
                    ' "Yes".
                    Select Case PupilID_BeenInCare
                        Case "N"
                            formattedVal = "No"
                        Case "P"
                            formattedVal = "Prefer no to say"
                        Case "Y"
                            formattedVal = "Yes"
                        ' Any code outside N, P and Y shows as blank rather than as the raw
                        ' letter.
                        Case Else
                            formattedVal = ""
                    End Select
                End If
            End If
            Return formattedVal
        End Get
    End Property

    ''' <summary>
    ''' Caption for BeenInCare, hook first, then GetTextString with key "BeenInCare".
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_BeenInCare", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, with emptiness judged on the raw code rather than the formatted
    ''' text.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A stored code that maps to "" in the formatter, such as "X", still
                        ' counts as non-empty here, so the field shows with a blank formatted
                        ' value.
                        Return PupilID_BeenInCare <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column limited to 50 characters by the attribute. No formatting is applied to it.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)> _
    Public Overloads ReadOnly Property PupilID_TimeInCare As String
        Get
            ' Design mode returns a fixed sample string instead of reading the pupil.
            If Bootstrapper.isDesignMode Then Return "(TimeInCare Value)"
            Return PupilID_PupilLK?.TimeInCare
        End Get
    End Property

    ''' <summary>
    ''' Caption for TimeInCare, hook first, then GetTextString with key "TimeInCare".
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_TimeInCare", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule. In read-only mode the field is hidden when the text is Nothing or
    ''' "".
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_TimeInCare <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column. A missing pupil reads as False, the same as a stored False.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")> _
    Public Overloads ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' If() turns the Boolean? from ?. into False when PupilID_PupilLK is Nothing.
            Return If(PupilID_PupilLK?.YoungCarer, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_YoungCarer", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' For a Boolean field, UseDefault returns True in every view mode, so only an explicit Hide or
    ''' an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Both branches return True, because a Boolean always has a value to show.
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid? column for the first contact link. It is empty when either the pupil or its stored
    ''' Contact1ID is missing.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")> _
    Public Overloads ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Contact1ID
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact1ID, hook first, then GetTextString with key "Contact1ID".
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1ID", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, with HasValue on PupilID_Contact1ID as the read-only test.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_Contact1ID.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid? column for the second contact link, read through PupilID_PupilLK in the same way as
    ''' Contact1ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")> _
    Public Overloads ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Contact2ID
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact2ID, hook first, then GetTextString with key "Contact2ID".
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2ID", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, with HasValue on PupilID_Contact2ID as the read-only test.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_Contact2ID.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid? relationship type for contact 1. It is exposed as the raw key, with no formatted text
    ''' in this class.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")> _
    Public Overloads ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Contact1RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1RelationshipType", foundStr) Then
                ' The default text is used only when the hook reports no label.
                foundStr = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, with HasValue on PupilID_Contact1RelationshipType as the read-only
    ''' test.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_Contact1RelationshipType.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid? relationship type for contact 2, read the same way as contact 1.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")> _
    Public Overloads ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Contact2RelationshipType
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact2RelationshipType, hook first, then GetTextString fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2RelationshipType", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, with HasValue on PupilID_Contact2RelationshipType as the read-only
    ''' test.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_Contact2RelationshipType.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column of up to 250 characters, per the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)> _
    Public Overloads ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EducationEstablishment Value)"
            Return PupilID_PupilLK?.EducationEstablishment
        End Get
    End Property

    ''' <summary>
    ''' Caption for EducationEstablishment, hook first, then GetTextString with key
    ''' "EducationEstablishment".
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_EducationEstablishment", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule. In read-only mode, Nothing and "" both hide the field.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Edit modes always show the field so a blank establishment can be filled in.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_EducationEstablishment <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column. Design mode returns a fixed date parsed by CDate under the current
    ''' culture.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")> _
    Public Overloads ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date. The hook wins when it returns True; otherwise a date with a value
    ''' is formatted as two-digit day, abbreviated month and two-digit year, and a missing date
    ''' gives "".
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
        Get
            Dim formattedVal As String = ""
            ' The HasValue check runs only when the hook declined, so the hook may return text
            ' even for a missing date.
            If Not Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", formattedVal) Then
                If PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' The boxed Date? carries the underlying Date, so the format string applies.
                    ' The UI culture supplies the month name: 1 January 2000 gives "01-Jan-00"
                    ' under an English UI culture but a translated month elsewhere.
                    formattedVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return formattedVal
        End Get
    End Property


    ''' <summary>
    ''' Caption for ContactShareInfoQuestionDate, hook first, then GetTextString fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, with HasValue on the date as the read-only test.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' A date that is present but formats to "" through the hook still counts as
                    ' having a value here.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_ContactShareInfoQuestionDate.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean consent flag for contact 1. A missing pupil reads as False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")> _
    Public Overloads ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' If() supplies False when the ?. chain yields Nothing.
            Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact1ShareInfoAllowed, hook first, then GetTextString fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Like YoungCarer, UseDefault returns True in every view mode, so only the hook can hide this
    ''' flag.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Read-only mode shows the flag as well, because a False flag is still a value
                    ' to display.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean consent flag for contact 2, with the same False default as contact 1.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")> _
    Public Overloads ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact2ShareInfoAllowed, hook first, then GetTextString fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' UseDefault returns True in every view mode, so only the hook can hide this flag.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Code column limited to 3 characters and exposed without formatting. The design-mode string
    ''' below is longer than that limit.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)> _
    Public Overloads ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(NationalityCode Value)"
            ' Returns Nothing when the pupil lookup is Nothing.
            Return PupilID_PupilLK?.NationalityCode
        End Get
    End Property

    ''' <summary>
    ''' Caption for NationalityCode, hook first, then GetTextString with key "NationalityCode".
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_NationalityCode", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, with an empty or Nothing code hiding the field in read-only mode.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' The comparison with "" covers Nothing as well, by VB string equality.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_NationalityCode <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid? ethnic group key, exposed raw with no formatted text in this class.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")> _
    Public Overloads ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.EthnicGroup
        End Get
    End Property

    ''' <summary>
    ''' Caption for EthnicGroup, hook first, then GetTextString with key "EthnicGroup".
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_EthnicGroup", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, with HasValue on PupilID_EthnicGroup as the read-only test.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_EthnicGroup.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date of birth. A missing pupil and a missing date both give an empty Date?.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")> _
    Public Overloads ReadOnly Property PupilID_DOB As Date?
        Get
            ' Design mode returns a fixed date so the formatted and visibility properties have
            ' something to work with.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.DOB
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Formatted() As String
        Get
            Dim formattedVal As String = ""
            If Not Me.UserGetFormattedValue("PupilID_DOB", formattedVal) Then
                ' Each call re-reads PupilID_DOB, which walks PupilID_PupilLK again.
                If PupilID_DOB.HasValue Then
                    ' A two-digit year loses the century. For example, 1999-03-05 and 2099-03-05
                    ' both show as "05-Mar-99" under an English UI culture.
                    formattedVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return formattedVal
        End Get
    End Property


    ''' <summary>
    ''' Caption for DOB. Key and default text are the same string, "DOB".
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_DOB", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("DOB", "DOB")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, with HasValue on PupilID_DOB as the read-only test.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_DOB.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character code column decoded by PupilID_Gender_Formatted.
    ''' </summary>
    <VSEditor("tblPupil", "Gender", MaxLength:=1)> _
    Public Overloads ReadOnly Property PupilID_Gender As String
        Get
            If Bootstrapper.isDesignMode Then Return "F"
            Return PupilID_PupilLK?.Gender
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-letter gender code to display text unless the UserGetFormattedValue hook
    ''' supplies its own. Nothing and unknown codes give "".
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Formatted() As String
        Get
            Dim formattedVal As String = ""
            If Not Me.UserGetFormattedValue("PupilID_Gender", formattedVal) Then
                ' Nothing is handled before the Select, and Case Else also yields "", so both
                ' paths agree.
                If PupilID_Gender Is Nothing Then
                    formattedVal = ""
                Else
                    ' Case-sensitive exact match. For example, "f" gives "" while "F" gives
                    ' "Female".
                    Select Case PupilID_Gender
                        Case "F"
                            formattedVal = "Female"
                        Case "M"
                            formattedVal = "Male"
                        Case "R"
                            formattedVal = "Rather no say"
                        Case "T"
                            formattedVal = "Trans Gender"
                        ' Codes other than F, M, R and T show as blank instead of the raw letter.
                        Case Else
                            formattedVal = ""
                    End Select
                End If
            End If
            Return formattedVal
        End Get
    End Property

    ''' <summary>
    ''' Caption for Gender. Key and default text are both "Gender".
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Gender", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("Gender", "Gender")
            End If
            Return foundStr
        End Get
    End Property
    ''' <summary>
    ''' Shared visibility rule, judged on the raw code rather than the formatted text.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Any non-empty code shows the field in read-only mode, even one the formatter
                    ' maps to "".
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return PupilID_Gender <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact rather than tblPupil, but the value is still read from
    ''' PupilID_PupilLK like the other fields.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public Overloads ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            ' Returns Nothing when the pupil lookup is Nothing, with no fallback text.
            Return PupilID_PupilLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Caption for FirstName, hook first, then GetTextString with key "FirstName". No visibility
    ''' property accompanies this field in this class.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label() As String
        Get
            Dim foundStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_FirstName", foundStr) Then
                foundStr = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return foundStr
        End Get
    End Property

End Class
