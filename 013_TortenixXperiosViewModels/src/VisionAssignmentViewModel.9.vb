' Surfaces fields of the linked teacher record, reached through Partner_TeacherLK, as read-only
' bindable properties, mostly grouped per field as a value, a label, a visibility flag and, for
' dates, a formatted string. Values use null-conditional access, so a missing linked record yields
' Nothing for strings, Guids and dates, and False or 0 for the Boolean and Integer fields; design
' mode returns fixed placeholders instead. Labels and formatted text first ask the UserGetLabelDsc
' and UserGetFormattedValue hooks and build a default only when the hook reports no override.
' Visibility first asks UserCodeCheckVisibility, whose Hide or Show answer is final; only
' Notspecified falls through to the ViewMode rules. The Visible getters call their value getters,
' so they share the value's design-mode and missing-record behaviour.
Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel



	''' <summary>
	''' Visibility of the QualifiedTeacher field. Unlike most Visible getters here, no ViewMode
	''' branch hides anything, so every Notspecified case ends at Return True.
	''' </summary>
	Public ReadOnly Property Partner_QualifiedTeacher_Visible As Boolean
		Get
			' Asks the user-code hook first, using the field key; its answer decides the result
			' before ViewMode is consulted at all.
			Dim visiblity = UserCodeCheckVisibility("Partner_QualifiedTeacher")
			Select Case visiblity
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' VB Select Case does not fall through between cases, so each empty branch
					' simply leaves the inner Select and reaches the Return True below.
					Select Case ViewMode
						Case ViewModeEnum.Add


						Case ViewModeEnum.Edit

						Case ViewModeEnum.Modify


					End Select
					' Reached for Add, Edit, Modify and any other ViewMode alike, since none of
					' the inner branches returns.
					Return True
				' Any visibility value other than Hide, Show or Notspecified hides the field.
				Case Else
					Return False
			End Select
		End Get
	End Property

    ''' <summary>
    ''' Value for the tblTeacher DfEENo column named in the VSEditor attribute, which also carries
    ''' MaxLength 12. The getter itself does not trim the value or check its length.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property Partner_DfEENo As String
        Get
            ' Design mode never touches Partner_TeacherLK. It returns a bracketed placeholder so
            ' the bound control shows text at design time.
            If (Bootstrapper.IsDesignMode) Then
                Return "(DfEENo Value)"
            End If
            ' The ?. operator yields Nothing when no linked teacher record is loaded, rather than
            ' throwing.
            Return Me.Partner_TeacherLK?.DfEENo
        End Get
    End Property

    ''' <summary>
    ''' Label text. A user-supplied description wins when UserGetLabelDsc returns True and fills
    ''' dsc; otherwise the language lookup for key DfEENo with the text Df EENo is used. dsc starts
    ''' as an empty string so it has a value before the call.
    ''' </summary>
    Public ReadOnly Property Partner_DfEENo_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_DfEENo", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Visible rule: in Add mode with no user-code decision, the field is hidden while it has no
    ''' value. Edit and Modify keep it shown.
    ''' </summary>
    Public ReadOnly Property Partner_DfEENo_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_DfEENo")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' VB string = treats Nothing and an empty string as equal. This hides
                            ' the field both when DfEENo is blank and when Partner_TeacherLK is
                            ' missing. In design mode the placeholder text is non-empty, so the
                            ' field shows.
                            If (Partner_DfEENo = "") Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    ' Also reached in Add mode once the value check passes, for example when
                    ' DfEENo holds any non-empty text.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DfEENo, for the TravelBase column, with MaxLength 30 in the attribute.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property Partner_TravelBase As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(TravelBase Value)"
            End If
            ' Nothing when the linked record is absent; the Visible getter below relies on that to
            ' hide the field while adding.
            Return Me.Partner_TeacherLK?.TravelBase
        End Get
    End Property

    Public ReadOnly Property Partner_TravelBase_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_TravelBase", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Re-reads Partner_TravelBase on every call, so the result follows the current linked record
    ''' without caching.
    ''' </summary>
    Public ReadOnly Property Partner_TravelBase_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_TravelBase")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' A blank or missing TravelBase hides the field only in Add mode. For
                            ' Edit or Modify, the same empty value still returns True.
                            If (Partner_TravelBase = "") Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid? value for the Area column. It is Nothing when there is no linked record or the
    ''' record's Area is not set.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property Partner_Area As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            ' Guid? passes Nothing through ?. unchanged, so no default Guid is substituted here.
            Return Me.Partner_TeacherLK?.Area
        End Get
    End Property

    Public ReadOnly Property Partner_Area_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_Area", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Guid fields use an Is Nothing test instead of comparing with an empty string.
    ''' </summary>
    Public ReadOnly Property Partner_Area_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_Area")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Hides in Add mode when Area is unset or the linked record is
                            ' missing. A set Guid of any value shows the field.
                            If (Partner_Area Is Nothing) Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Faculty follows the Area pattern: a nullable Guid read from the linked record with no
    ''' default substitution.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property Partner_Faculty As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Partner_TeacherLK?.Faculty
        End Get
    End Property

    Public ReadOnly Property Partner_Faculty_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_Faculty", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_Faculty_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_Faculty")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Same Add-mode rule as Area: Nothing hides the field, and any Guid
                            ' value shows it.
                            If (Partner_Faculty Is Nothing) Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LineManager is another nullable Guid column of the linked record, handled exactly like Area
    ''' and Faculty.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property Partner_LineManager As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Partner_TeacherLK?.LineManager
        End Get
    End Property

    Public ReadOnly Property Partner_LineManager_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_LineManager", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_LineManager_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_LineManager")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Only Add mode with no user-code decision can hide LineManager; every
                            ' other path that reaches the ViewMode check shows it.
                            If (Partner_LineManager Is Nothing) Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long text column. The attribute gives MaxLength 1000, but the getter returns whatever the
    ''' linked record holds.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property Partner_TeacherQualification As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(TeacherQualification Value)"
            End If
            Return Me.Partner_TeacherLK?.TeacherQualification
        End Get
    End Property

    Public ReadOnly Property Partner_TeacherQualification_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_TeacherQualification", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_TeacherQualification_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_TeacherQualification")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Nothing or empty qualification text hides the field only while
                            ' adding.
                            If (Partner_TeacherQualification = "") Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BioText has the largest MaxLength among these attributes, 10000. Display and visibility
    ''' treat it like the shorter strings.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property Partner_BioText As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(BioText Value)"
            End If
            Return Me.Partner_TeacherLK?.BioText
        End Get
    End Property

    Public ReadOnly Property Partner_BioText_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_BioText", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_BioText_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_BioText")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Same Nothing-or-empty test as the other string fields, so a missing
                            ' linked record also hides it in Add mode.
                            If (Partner_BioText = "") Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared Boolean rather than Boolean?, so a missing linked record and a stored False look
    ''' the same to callers.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property Partner_VisionModerator As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            ' If(x, False) takes the Boolean? produced by ?. and replaces Nothing with False. For
            ' example, no linked record gives False, and a record holding True gives True.
            Return If(Me.Partner_TeacherLK?.VisionModerator, False)
        End Get
    End Property

    Public ReadOnly Property Partner_VisionModerator_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_VisionModerator", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' This Boolean has no Add-mode value test, so Notspecified shows it in every ViewMode. A
    ''' stored False therefore does not hide it.
    ''' </summary>
    Public ReadOnly Property Partner_VisionModerator_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_VisionModerator")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add


                        Case ViewModeEnum.Edit

                        Case ViewModeEnum.Modify


                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as VisionModerator: a non-nullable Boolean that defaults to False.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property Partner_VisionAdministrator As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            ' Coalescing keeps the property non-nullable; a missing record reads as False.
            Return If(Me.Partner_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property

    Public ReadOnly Property Partner_VisionAdministrator_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_VisionAdministrator", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_VisionAdministrator_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_VisionAdministrator")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add


                        Case ViewModeEnum.Edit

                        Case ViewModeEnum.Modify


                    End Select
                    ' As with VisionModerator, Notspecified shows the field regardless of
                    ' ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date? value for the DBSCheck column. The companion _Formatted property turns it into display
    ''' text.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property Partner_DBSCheck As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' Design-time placeholder. The string literal is converted to the Date? return
                ' type when it is returned.
                Return "01-Jan-2000"
            End If
            Return Me.Partner_TeacherLK?.DBSCheck
        End Get
    End Property

    ''' <summary>
    ''' Formatted text. A user formatter wins when UserGetFormattedValue returns True. Otherwise the
    ''' date is formatted, and an absent date leaves the empty string.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheck_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("Partner_DBSCheck", val) Then
                If Me.Partner_DBSCheck.HasValue Then
                    ' The format dd-MMM-yy gives a two-digit day, the abbreviated month name and a
                    ' two-digit year. The month name comes from CurrentUICulture, so the
                    ' abbreviation follows the UI language.
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_DBSCheck)
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Partner_DBSCheck_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSCheck", dsc) Then
                ' The key and the fallback text are identical for this label, so no spacing is
                ' added.
                dsc = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_DBSCheck_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_DBSCheck")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Nothing hides the date field in Add mode. Any stored date, or the
                            ' design-time placeholder, shows it.
                            If (Partner_DBSCheck Is Nothing) Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckSubmit mirrors DBSCheck, with a nullable date value, formatted text, label and
    ''' visibility.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property Partner_DBSCheckSubmit As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return Me.Partner_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

    Public ReadOnly Property Partner_DBSCheckSubmit_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("Partner_DBSCheckSubmit", val) Then
                If Me.Partner_DBSCheckSubmit.HasValue Then
                    ' Same dd-MMM-yy pattern and UI culture as Partner_DBSCheck_Formatted, so the
                    ' two dates display alike.
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_DBSCheckSubmit)
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Partner_DBSCheckSubmit_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSCheckSubmit", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_DBSCheckSubmit_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_DBSCheckSubmit")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Add-mode hiding tests the raw Date?, not the formatted text. A user
                            ' formatter that returns empty text therefore does not hide the field.
                            If (Partner_DBSCheckSubmit Is Nothing) Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reference text column, with MaxLength 30 in the attribute.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property Partner_DBSCheckRef As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(DBSCheckRef Value)"
            End If
            Return Me.Partner_TeacherLK?.DBSCheckRef
        End Get
    End Property

    Public ReadOnly Property Partner_DBSCheckRef_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSCheckRef", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_DBSCheckRef_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_DBSCheckRef")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' A blank or missing reference hides the field only in Add mode.
                            If (Partner_DBSCheckRef = "") Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read straight from the linked record, with no default substituted when it is
    ''' absent.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property Partner_DBSFormSentToContactDate As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return Me.Partner_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

    Public ReadOnly Property Partner_DBSFormSentToContactDate_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("Partner_DBSFormSentToContactDate", val) Then
                If Me.Partner_DBSFormSentToContactDate.HasValue Then
                    ' HasValue guards the call, so an unset date yields empty text rather than
                    ' formatting Nothing. The pattern matches the other date fields.
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_DBSFormSentToContactDate)
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Partner_DBSFormSentToContactDate_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSFormSentToContactDate", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_DBSFormSentToContactDate_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_DBSFormSentToContactDate")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Nothing hides this date in Add mode; Edit and Modify show it even
                            ' when empty.
                            If (Partner_DBSFormSentToContactDate Is Nothing) Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same nullable-date pattern as the sent-to-contact date, read from its own column of the
    ''' linked record.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property Partner_DBSFormReturnedFromContactDate As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return Me.Partner_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

    Public ReadOnly Property Partner_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("Partner_DBSFormReturnedFromContactDate", val) Then
                If Me.Partner_DBSFormReturnedFromContactDate.HasValue Then
                    ' Formatted with the shared dd-MMM-yy pattern, so the sent and returned dates
                    ' line up visually.
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_DBSFormReturnedFromContactDate)
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Partner_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSFormReturnedFromContactDate", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_DBSFormReturnedFromContactDate")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' As with the other date fields, visibility tests the value, not its
                            ' formatted text.
                            If (Partner_DBSFormReturnedFromContactDate Is Nothing) Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes text, with MaxLength 255 in the attribute.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property Partner_DBSCheckNotes As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(DBSCheckNotes Value)"
            End If
            Return Me.Partner_TeacherLK?.DBSCheckNotes
        End Get
    End Property

    Public ReadOnly Property Partner_DBSCheckNotes_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSCheckNotes", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_DBSCheckNotes_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_DBSCheckNotes")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Nothing or empty notes hide the field in Add mode; the design
                            ' placeholder is non-empty, so it shows at design time.
                            If (Partner_DBSCheckNotes = "") Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable expiry date taken from the linked record.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property Partner_EWCRegistrationExpires As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return Me.Partner_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property

    Public ReadOnly Property Partner_EWCRegistrationExpires_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("Partner_EWCRegistrationExpires", val) Then
                If Me.Partner_EWCRegistrationExpires.HasValue Then
                    ' dd-MMM-yy formatting with the UI culture, matching the DBS dates.
                    val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_EWCRegistrationExpires)
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Partner_EWCRegistrationExpires_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc("Partner_EWCRegistrationExpires", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Partner_EWCRegistrationExpires_Visible As Boolean
        Get
            Dim visiblity = UserCodeCheckVisibility("Partner_EWCRegistrationExpires")
            Select Case visiblity
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' Nothing hides the expiry field in Add mode.
                            If (Partner_EWCRegistrationExpires Is Nothing) Then
                                Return False
                            End If

                        Case ViewModeEnum.Edit
                            'Nothing yet - may want to hide on certain states
                        Case ViewModeEnum.Modify

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Integer, so 0 stands for both a missing linked record and a stored 0.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property Partner_EWCRegistrationCategory As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 0
            End If
            ' If(x, 0) replaces the Nothing from ?. with 0. For example, no linked record gives 0,
            ' and a stored category of 3 gives 3.
            Return If(Me.Partner_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property

End Class
