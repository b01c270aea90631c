' Exposes the fields of the applicant record this one was transferred from as read-only
' properties, each with a Label and a Visible companion and, for the dates and numbers, a
' Formatted one. Every value getter reads TransferedFrom_TuitionApplicantLK again on each call and
' returns Nothing when that link is absent; in design mode it returns a fixed placeholder instead.
' Label and formatted text first ask the UserGetLabelDsc or UserGetFormattedValue hook with the
' prefixed property name, then fall back to a language lookup or a default format. Visibility
' first asks UserCodeCheckVisibility, and ViewMode decides only when that answer is unspecified.
' The Visible getters call the value getters, so they depend on the same link.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreUtils


Partial Public Class TuitionApplicantViewModel

#Region " Transfered From Properties "

    ''' <summary>
    ''' The VSEditor attribute ties the property to the tblTuitionApplicant table and its
    ''' Term6InvoiceLineID column. Nothing in these getters reads the attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID As Nullable(Of Guid)
        Get
            ' In design mode the getter returns a fixed Guid and never touches the linked record,
            ' so design-time rendering does not need a loaded applicant.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The link is read into a local so that the null check and the field read below use
            ' the same reference.
            Dim l = TransferedFrom_TuitionApplicantLK
            ' With no linked record the result is an empty Nullable(Of Guid), and the Visible
            ' getter treats it as a blank value.
            If l Is Nothing Then Return Nothing
            Return l.Term6InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Label As String
        Get
            Dim x As String = ""
            ' The hook gets the prefixed name TransferedFrom_Term6InvoiceLineID, and when it
            ' returns True, x is returned as the hook left it. Otherwise the language lookup uses
            ' the bare column name as its key, with the English text as the default.
            If Not Me.UserGetLabelDsc("TransferedFrom_Term6InvoiceLineID", x) Then
                x = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            ' Visibility is decided in three steps. A Hide or Show answer from
            ' UserCodeCheckVisibility wins outright, Notspecified hands the choice to ViewMode,
            ' and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Emptiness is checked only in Edit_ro mode. A missing link or a null Guid
                        ' then hides the field instead of showing it blank.
                        Case ReactorModeEnum.Edit_ro
                            If Me.TransferedFrom_Term6InvoiceLineID Is Nothing Then Return False
                        Case Else
                    End Select
                    ' This line is reached both for modes other than Edit_ro and for Edit_ro when
                    ' a value is present, so fields are shown even when empty in every other mode.
                    Return True
                ' Any enum value other than the three handled above makes the field hidden.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is recorded on the attribute for the column. The getter does not truncate or
    ''' check the length itself.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public ReadOnly Property TransferedFrom_PupilSchoolClass As String
        Get
            ' The design-mode placeholder shows the column name in parentheses, so each field can
            ' be told apart in the designer.
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolClass Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            ' An absent link gives Nothing, not an empty string. The Visible check below treats
            ' the two the same way.
            If l Is Nothing Then Return Nothing
            Return l.PupilSchoolClass
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilSchoolClass_Label As String
        Get
            Dim x As String = ""
            ' The hook key is the prefixed name, while the language key is the bare column name. A
            ' label override for this transferred copy therefore does not affect the label of the
            ' applicant's own PupilSchoolClass.
            If Not Me.UserGetLabelDsc("TransferedFrom_PupilSchoolClass", x) Then
                x = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilSchoolClass_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' VB's = operator on strings treats Nothing as equal to "". So in
                            ' Edit_ro mode a missing link, a null column and an empty string all
                            ' hide the field.
                            If Me.TransferedFrom_PupilSchoolClass = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gender is stored as a Guid key, not as text. This property returns only the key, and no
    ''' description is looked up here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Gender")>
    Public ReadOnly Property TransferedFrom_Gender As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            ' The nullable column value is passed through unchanged, so a null Gender on a linked
            ' record also returns Nothing.
            Return l.Gender
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Gender_Label As String
        Get
            Dim x As String = ""
            ' If the hook does not supply a label, the default English text is the same as the
            ' language key, "Gender".
            If Not Me.UserGetLabelDsc("TransferedFrom_Gender", x) Then
                x = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Gender_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' In Edit_ro mode the field is hidden both when there is no link and
                            ' when the linked record's Gender is null.
                            If Me.TransferedFrom_Gender Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The column allows at most 10 characters according to the attribute. The getter does not
    ''' enforce this.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public ReadOnly Property TransferedFrom_PupilSchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolYear Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            ' The value is returned as stored, and no trimming or formatting is applied to the
            ' school year text.
            Return l.PupilSchoolYear
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilSchoolYear_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_PupilSchoolYear", x) Then
                x = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' As with PupilSchoolClass, a null or empty school year hides the
                            ' field in Edit_ro mode, and it is shown in every other mode.
                            If Me.TransferedFrom_PupilSchoolYear = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode CDate turns the literal into a fixed date, so the Formatted companion below
    ''' also shows a sample during design.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public ReadOnly Property TransferedFrom_PupilDOB As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.PupilDOB
        End Get
    End Property
    ''' <summary>
    ''' This result is used for display, while TransferedFrom_PupilDOB keeps the raw Nullable(Of
    ''' Date).
    ''' </summary>
    Public ReadOnly Property TransferedFrom_PupilDOB_Formatted As String
        Get
            Dim x As String = ""
            ' When the hook returns True, its text is used and no date formatting happens here.
            If Not Me.UserGetFormattedValue("TransferedFrom_PupilDOB", x) Then
                ' The date is formatted with CurrentUICulture, so month abbreviations follow the
                ' display language. For example, 1 January 2000 becomes 01-Jan-00 under an English
                ' UI culture.
                If Me.TransferedFrom_PupilDOB.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_PupilDOB)
            End If
            ' This line is reached when the hook supplied the text, or when there is no date. In
            ' the second case x is still empty unless the hook set it before returning False.
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilDOB_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_PupilDOB", x) Then
                x = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilDOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' Is Nothing on a Nullable(Of Date) is true both for a missing link
                            ' and for a null PupilDOB column.
                            If Me.TransferedFrom_PupilDOB Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATCode is a Guid key, like Gender. The getter returns the key and does not look up a VAT
    ''' rate or description.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property TransferedFrom_VATCode As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.VATCode
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATCode_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_VATCode", x) Then
                ' If the hook does not supply a label, the fallback text is "VATCode", the same as
                ' the language key.
                x = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' A null VAT Guid, or no link at all, hides the field only in Edit_ro
                            ' mode.
                            If Me.TransferedFrom_VATCode Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This value comes from the tblRemission table according to the attribute, but it is still
    ''' read from the same linked applicant object as every other property here.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property TransferedFrom_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.RemissionDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionDsc_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_RemissionDsc", x) Then
                ' The default English label is "Remission", not a spelled-out column name.
                x = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' A null or empty remission description hides the field in Edit_ro
                            ' mode.
                            If Me.TransferedFrom_RemissionDsc = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits RemissionType to one character.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionType Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.RemissionType
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionType_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_RemissionType", x) Then
                x = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' A null or empty remission type hides the field in Edit_ro mode, in
                            ' the same way as the descriptions.
                            If Me.TransferedFrom_RemissionType = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode the integer 1 is widened to a Nullable(Of Single) holding 1.0.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property TransferedFrom_RemissionValue As Nullable(Of Single)
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            ' RemissionValue is a Nullable(Of Single). A linked record with a null column returns
            ' Nothing, just like a missing link.
            Return l.RemissionValue
        End Get
    End Property
    ''' <summary>
    ''' Numeric text for display, used when no hook override applies.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_RemissionValue_Formatted As String
        Get
            Dim x As String = ""
            If Not Me.UserGetFormattedValue("TransferedFrom_RemissionValue", x) Then
                ' String.Format without a provider uses CurrentCulture, so a value of 2.5 may show
                ' as 2,5 under a culture that uses a comma as the decimal separator. A missing
                ' value boxes to null, which formats as an empty string.
                x = String.Format("{0}", Me.TransferedFrom_RemissionValue)
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionValue_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_RemissionValue", x) Then
                x = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' Comparing a Nullable(Of Single) with 0 gives Nothing when there is
                            ' no value, and If does not treat Nothing as True. So in Edit_ro mode
                            ' only a stored 0 hides the field, and a missing value leaves it
                            ' visible.
                            If Me.TransferedFrom_RemissionValue = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' According to the attribute, this value belongs to tblSubsidy, with a maximum of 50
    ''' characters. The getter reads it from the linked applicant object.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property TransferedFrom_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.SubsidyDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyDsc_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_SubsidyDsc", x) Then
                ' The default English label is "Subsidy".
                x = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' A null or empty subsidy description hides the field in Edit_ro mode.
                            If Me.TransferedFrom_SubsidyDsc = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits SubsidyType to one character.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyType Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.SubsidyType
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyType_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_SubsidyType", x) Then
                x = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' A null or empty subsidy type hides the field in Edit_ro mode.
                            If Me.TransferedFrom_SubsidyType = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode the value is 1.0, so the formatted companion shows "1" in the designer.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property TransferedFrom_SubsidyValue As Nullable(Of Single)
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.SubsidyValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyValue_Formatted As String
        Get
            Dim x As String = ""
            If Not Me.UserGetFormattedValue("TransferedFrom_SubsidyValue", x) Then
                ' This is formatted in the same way as RemissionValue: CurrentCulture decides the
                ' decimal separator, and a missing value gives an empty string.
                x = String.Format("{0}", Me.TransferedFrom_SubsidyValue)
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyValue_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_SubsidyValue", x) Then
                x = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' As with RemissionValue, the lifted comparison means only a stored 0
                            ' hides the field in Edit_ro mode, while a missing subsidy value stays
                            ' visible.
                            If Me.TransferedFrom_SubsidyValue = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute allows the activity plan description up to 100 characters, the longest text
    ''' limit among these fields.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.ActivityPlanDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityPlanDsc_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ActivityPlanDsc", x) Then
                ' The default English label is "Activity Plan".
                x = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' A null or empty activity plan description hides the field in Edit_ro
                            ' mode.
                            If Me.TransferedFrom_ActivityPlanDsc = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives FirstName a maximum of 30 characters.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.FirstName
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FirstName_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_FirstName", x) Then
                x = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' A blank first name hides the field in Edit_ro mode, in the same way
                            ' as the other text fields.
                            If Me.TransferedFrom_FirstName = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.LastName
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LastName_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_LastName", x) Then
                x = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' A blank last name hides the field in Edit_ro mode. The first and
                            ' last names are checked independently, so one can show while the
                            ' other is hidden.
                            If Me.TransferedFrom_LastName = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag is a Nullable(Of Boolean) from tblContact. In design mode it shows as False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TransferedFrom_BlockAllCommunication As Nullable(Of Boolean)
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_BlockAllCommunication", x) Then
                x = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode Select contains only Case Else, so when the hook leaves
                    ' visibility unspecified this field is always shown. That holds even in
                    ' Edit_ro mode and even with no value.
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property and label use VenueContactName, while the design placeholder text uses
    ''' ContactName.
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_VenueContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim l = TransferedFrom_TuitionApplicantLK
            If l Is Nothing Then Return Nothing
            Return l.VenueContactName
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VenueContactName_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_VenueContactName", x) Then
                x = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VenueContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_VenueContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ReactorModeEnum.Edit_ro
                            ' A null or empty venue contact name hides the field in Edit_ro mode.
                            If Me.TransferedFrom_VenueContactName = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other values, this property is a plain Byte, not a Nullable.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim l = TransferedFrom_TuitionApplicantLK
            ' Returning Nothing from a Byte property produces 0, so an absent link reads as
            ' category 0 rather than as no value.
            If l Is Nothing Then Return Nothing
            Return l.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Label As String
        Get
            Dim x As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ServiceTypeCategory", x) Then
                x = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return x
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like BlockAllCommunication, this field has no empty check in any view mode,
                    ' so a category of 0 is still shown when visibility is unspecified.
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DOB follows the same pattern as TransferedFrom_PupilDOB, but it reads the linked record's
    ''' DOB field rather than PupilDOB.
    ''' </summary>
    <VSEditor("", "DOB")>
    Public ReadOnly Property TransferedFrom_DOB As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim l = TransferedFrom_TuitionApplicantLK
            ' With no linked record, the date is an empty Nullable(Of Date).
            If l Is Nothing Then Return Nothing
            Return l.DOB
        End Get
    End Property


#End Region

End Class
