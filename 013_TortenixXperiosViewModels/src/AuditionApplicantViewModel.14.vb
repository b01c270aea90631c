' Exposes read-only, display-ready columns of two related objects, reached through PupilID_PupilLK
' and Remission_RemissionLK, on the partial AuditionApplicantViewModel. Each column follows one
' pattern: a raw value getter that returns a fixed sample in design mode and otherwise reads the
' linked object, coping with a missing link; for some columns, a _Formatted text; a _Label that
' asks the UserGetLabelDsc hook first and falls back to XperiosLanguage; and a _Visible flag.
' Visibility first honours UserCodeCheckVisibility, and only when that reports Notspecified does
' it look at ViewMode, where several columns hide an empty value in edit mode. The getters keep no
' state of their own, so they can be read in any order and as often as a binding needs.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Partial Class AuditionApplicantViewModel
#Region "Tables Fields"
#Region "ConsentDate6"
    ''' <summary>
    ''' Returns Nothing, not a default date, when PupilID_PupilLK is Nothing, because the
    ''' null-conditional read keeps the Date? type. IsDesignMode is tested first, so in design mode
    ''' the lookup is never touched and a fixed sample date comes back instead.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")> Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.ConsentDate6
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim fmtReturn As String
            fmtReturn = ""
            ' Formatting starts from an empty string. When UserGetFormattedValue returns True,
            ' whatever fmtReturn then holds is returned unchanged; only a False lets the built-in
            ' date format run.
            If Not UserGetFormattedValue("PupilID_ConsentDate6", fmtReturn) Then
                If PupilID_ConsentDate6.HasValue = True Then
                    ' The UI culture supplies the month abbreviation, so the design-mode sample of
                    ' 01-Jan-2000 prints as 01-Jan-00 under an English UI culture. The two-digit
                    ' year means dates a century apart print alike. A Nothing date skips this
                    ' line.
                    fmtReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
                End If
            End If
            ' A date left unset, with the hook declining, comes back as the empty string.
            Return fmtReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim lblReturn As String = ""
            ' Two-step label lookup: a True from UserGetLabelDsc keeps the text it left in
            ' lblReturn; otherwise XperiosLanguage is asked for the ConsentDate6 key, with Consent
            ' Date 6 passed as the default text. Each _Label property in this file keeps this
            ' order, so a hook can override any label per field.
            If Not UserGetLabelDsc("PupilID_ConsentDate6", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            ' Visibility is decided in a fixed order: an explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright, Notspecified falls through to the view-mode
            ' rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            ' In edit mode an unset date hides the field. This also happens when
                            ' PupilID_PupilLK is Nothing, since the date then reads as Nothing. In
                            ' every other view mode the field shows even when empty.
                            If Not PupilID_ConsentDate6.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Covers enum values other than the three named ones, so an unexpected answer from
                ' the hook hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ConsentGiven1"
    <VSEditor("tblPupil", "ConsentGiven1")> Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Boolean columns turn a missing link into False: the null-conditional read yields
                ' Nothing when PupilID_PupilLK is Nothing, and If supplies False. The property
                ' therefore never returns Nothing, and a missing pupil object looks the same as an
                ' unticked box.
                Return If(PupilID_PupilLK?.ConsentGiven1, False)
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven1", lblReturn) Then
                ' The default text is passed as the second argument, so the label has readable
                ' text even when the language store has no ConsentGiven1 entry.
                lblReturn = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For flags the view-mode switch has only a Case Else, so Notspecified always
                    ' shows the field. Unlike the date and text columns, a False value is never
                    ' hidden in edit mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ConsentGiven2"
    <VSEditor("tblPupil", "ConsentGiven2")> Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Same coalescing as ConsentGiven1: when there is no linked pupil object, this
                ' reads as False.
                Return If(PupilID_PupilLK?.ConsentGiven2, False)
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven2", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility is the property name without the _Visible
            ' suffix, so a hook rule written for PupilID_ConsentGiven2 affects only this field.
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ConsentGiven3"
    <VSEditor("tblPupil", "ConsentGiven3")> Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' When PupilID_PupilLK is Nothing, the result is False through the If fallback,
                ' not an exception.
                Return If(PupilID_PupilLK?.ConsentGiven3, False)
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven3", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            ' A Show from the hook and a Notspecified answer both end in True here, so for this
            ' flag only an explicit Hide, or an unrecognised enum value, removes it.
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ConsentGiven4"
    <VSEditor("tblPupil", "ConsentGiven4")> Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' In design mode this returns False without reading the link, matching the
                ' non-design result for a missing pupil object.
                Return If(PupilID_PupilLK?.ConsentGiven4, False)
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven4", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            ' Same rule as the other consent flags: the hook decides first, and with no hook
            ' decision the flag is always visible regardless of ViewMode.
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ConsentGiven5"
    <VSEditor("tblPupil", "ConsentGiven5")> Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A False from the If fallback cannot be told apart from a stored False. Callers
                ' that need to know whether a pupil object exists must check PupilID_PupilLK
                ' itself.
                Return If(PupilID_PupilLK?.ConsentGiven5, False)
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven5", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ConsentGiven6"
    <VSEditor("tblPupil", "ConsentGiven6")> Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The last consent flag in this block follows the same coalescing, so all six
                ' flags read False when the pupil link is missing.
                Return If(PupilID_PupilLK?.ConsentGiven6, False)
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven6", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DoctorsName"
    ''' <summary>
    ''' MaxLength:=256 is passed to VSEditor as metadata together with table tblPupil and column
    ''' DoctorsName. The getter itself neither trims nor checks length, and it returns Nothing when
    ''' PupilID_PupilLK is Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)> Public ReadOnly Property PupilID_DoctorsName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsName Value)"
            Else
                Return PupilID_PupilLK?.DoctorsName
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsName", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            ' VB string equality treats Nothing as equal to the empty string. In
                            ' edit mode, a blank name and a missing pupil object therefore both
                            ' hide the field.
                            If PupilID_DoctorsName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DoctorsSurgery"
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)> Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsSurgery Value)"
            Else
                ' Reads through the same pupil link as DoctorsName, so both fields become Nothing
                ' together when the link is missing.
                Return PupilID_PupilLK?.DoctorsSurgery
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsSurgery", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            ' Here too Nothing compares equal to "", so an absent surgery value is
                            ' hidden in edit mode and shown in other modes.
                            If PupilID_DoctorsSurgery = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DoctorsAddress"
    ''' <summary>
    ''' The larger MaxLength:=1000 is only attribute metadata. This getter passes the stored text
    ''' through as is, including any line breaks it contains.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)> Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsAddress Value)"
            Else
                Return PupilID_PupilLK?.DoctorsAddress
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsAddress", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            ' An address made only of spaces does not equal "", so it keeps the
                            ' field visible in edit mode. Only an empty or Nothing value hides it.
                            If PupilID_DoctorsAddress = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DoctorsTelNo"
    ''' <summary>
    ''' MaxLength:=20 is again only VSEditor metadata. The number is returned as stored text, with
    ''' no formatting applied.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)> Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsTelNo Value)"
            Else
                Return PupilID_PupilLK?.DoctorsTelNo
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsTelNo", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            ' Same edit-mode rule as the other text columns: empty or Nothing
                            ' hides the field, and anything else shows it.
                            If PupilID_DoctorsTelNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "AssistedPurchaseDate"
    <VSEditor("tblPupil", "AssistedPurchaseDate")> Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Keeps Date? semantics like ConsentDate6, so a missing pupil object gives Nothing
                ' rather than a default date.
                Return PupilID_PupilLK?.AssistedPurchaseDate
            End If
        End Get

    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim fmtReturn As String
            fmtReturn = ""
            ' When the hook declines and the date is set, it uses the same dd-MMM-yy pattern and
            ' UI culture as ConsentDate6, so both dates display consistently.
            If Not UserGetFormattedValue("PupilID_AssistedPurchaseDate", fmtReturn) Then
                If PupilID_AssistedPurchaseDate.HasValue = True Then
                    fmtReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
                End If
            End If
            Return fmtReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("PupilID_AssistedPurchaseDate", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            ' An unset purchase date, or a missing pupil object, hides the field
                            ' in edit mode only.
                            If Not PupilID_AssistedPurchaseDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "RemissionDsc"
    ''' <summary>
    ''' Remission columns read through Remission_RemissionLK instead of the pupil link. They can be
    ''' empty while the pupil columns are filled, and the reverse.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)> Public ReadOnly Property Remission_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            Else
                Return Remission_RemissionLK?.RemissionDsc
            End If
        End Get

    End Property
    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("Remission_RemissionDsc", lblReturn) Then
                ' The default text Remission differs from the key's spaced form, so the fallback
                ' label is shorter than the column name.
                lblReturn = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            ' A missing remission object makes this Nothing, which compares equal
                            ' to "", so the field is hidden in edit mode.
                            If Remission_RemissionDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "RemissionFullDsc"
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)> Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionFullDsc Value)"
            Else
                Return Remission_RemissionLK?.RemissionFullDsc
            End If
        End Get

    End Property
    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("Remission_RemissionFullDsc", lblReturn) Then
                ' Uses the RemissionFullDsc key with the default text Remission Full. The wording
                ' comes from the language store or this default, never from the value itself.
                lblReturn = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            If Remission_RemissionFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "RemissionType"
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)> Public ReadOnly Property Remission_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns P, one of the two codes the _Formatted property maps, so a
                ' designer sees Percentage Remission in the formatted field.
                Return "P"
            Else
                Return Remission_RemissionLK?.RemissionType
            End If
        End Get

    End Property
    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim fmtReturn As String
            fmtReturn = ""
            ' When the hook declines, the method returns directly from inside this branch, and
            ' fmtReturn is returned only when the hook supplied text. Nothing and unmapped codes
            ' format as the empty string.
            If Not UserGetFormattedValue("Remission_RemissionType", fmtReturn) Then
                If Remission_RemissionType Is Nothing Then
                    Return ""
                Else
                    ' Maps the stored code to display text: P becomes Percentage Remission, V
                    ' becomes Value Remission, and any other value, such as an empty string or X,
                    ' becomes "".
                    Select Case Remission_RemissionType
                        Case "P"
                            Return "Percentage Remission"
                        Case "V"
                            Return "Value Remission"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return fmtReturn
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("Remission_RemissionType", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            ' The raw code is tested, not the formatted text. An unknown code such
                            ' as X therefore still shows the field in edit mode, even though it
                            ' formats as empty.
                            If Remission_RemissionType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Separate visibility for the Percentage Remission choice, with its own hook key. It has no
    ''' view-mode rule, so Notspecified always shows it, whatever code is stored.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Mirrors the percentage entry for the V choice. The two flags are checked independently, so a
    ''' hook can hide one option while the other stays visible.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "RemissionValue"
    <VSEditor("tblRemission", "RemissionValue")> Public ReadOnly Property Remission_RemissionValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return CSng("1")
            Else
                ' A missing Remission_RemissionLK gives 0F, the same as a stored zero, so the two
                ' cannot be told apart from this property. Design mode returns 1, converted by
                ' CSng.
                Return If(Remission_RemissionLK?.RemissionValue, 0F)
            End If
        End Get

    End Property
    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim fmtReturn As String
            fmtReturn = ""
            If Not UserGetFormattedValue("Remission_RemissionValue", fmtReturn) Then
                ' No format provider is passed, so String.Format uses the current culture rather
                ' than the UI culture used by the date columns. For example, 12.5 prints as 12.5
                ' or as 12,5, depending on that culture's decimal separator.
                fmtReturn = String.Format("{0}", Remission_RemissionValue)
            End If
            Return fmtReturn
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("Remission_RemissionValue", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VSEditModeEnum.EditMode
                            ' A zero value hides the field in edit mode. This covers both a stored
                            ' 0 and a missing remission object, since either reads as 0F.
                            If Remission_RemissionValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "AvailableOnline"
    <VSEditor("tblRemission", "AvailableOnline")> Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Flag coalescing as for the pupil flags: a missing remission object reads as
                ' False.
                Return If(Remission_RemissionLK?.AvailableOnline, False)
            End If
        End Get

    End Property
    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("Remission_AvailableOnline", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook decision, this flag is shown in every view mode, including edit
                    ' mode when its value is False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "AvailableForSchoolsPortal"
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")> Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' In design mode this returns False without reading Remission_RemissionLK;
                ' otherwise a missing link also gives False.
                Return If(Remission_RemissionLK?.AvailableForSchoolsPortal, False)
            End If
        End Get

    End Property
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("Remission_AvailableForSchoolsPortal", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "RequestEvidence"
    <VSEditor("tblRemission", "RequestEvidence")> Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Reads the flag from the remission object, with False when the object is Nothing.
                Return If(Remission_RemissionLK?.RequestEvidence, False)
            End If
        End Get

    End Property
    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim lblReturn As String = ""
            If Not UserGetLabelDsc("Remission_RequestEvidence", lblReturn) Then
                lblReturn = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If
            Return lblReturn
        End Get
    End Property
    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            ' Same visibility order as the other flags: hook Hide or Show first, then always
            ' visible on Notspecified, and hidden for any other enum value.
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region
End Class
