' Presents read-only display properties for fields taken from two linked records: one reached
' through PupilID_PupilLK and one through TuitionRemission_RemissionLK. Most fields follow one
' pattern. A value property returns a placeholder in design mode and otherwise reads through the
' lookup with the ?. operator. A _Label property lets UserGetLabelDsc supply the text and
' otherwise falls back to XperiosLanguage. A _Visible property asks UserCodeCheckVisibility first
' and, when that gives no verdict, may hide empty values in List view mode. Some fields add a
' _Formatted property that first asks UserGetFormattedValue and otherwise builds its own text. No
' getter here stores anything, so each read recomputes from the lookups, ViewMode and the
' user-code hooks.
Imports System.ComponentModel.DataAnnotations
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Visibility for the ConsentGiven6 field. Hide gives False, Show gives True, and any
    ''' unrecognised result gives False. Notspecified gives True in every view mode, so unlike the
    ''' string fields below it has no emptiness check in List mode.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Doctor's name read from the pupil lookup. The ?. operator makes this Nothing when
    ''' PupilID_PupilLK is Nothing, so every reader, including PupilID_DoctorsName_Visible, must
    ''' accept Nothing as well as a string.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String
        Get
            ' The design-mode check comes before the lookup access, so designers get fixed
            ' placeholder text and PupilID_PupilLK is never read at design time.
            If Bootstrapper.IsDesignMode Then Return "(DoctorsName Value)"
            Return PupilID_PupilLK?.DoctorsName
        End Get
    End Property


    ''' <summary>
    ''' The label comes from user code under the key "PupilID_DoctorsName" when UserGetLabelDsc
    ''' returns True. Only when it returns False is the localized text for the shorter key
    ''' "DoctorsName" used, with "Doctors Name" as its default. The user-code key carries the
    ''' "PupilID_" prefix; the language key does not.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            ' Starting from the empty string means that if the hook returns True but leaves
            ' lblDscu untouched, the label is empty rather than Nothing.
            Dim lblDscu As String = ""
            If UserGetLabelDsc("PupilID_DoctorsName", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' Three layers decide the result. User code can force Hide or Show. Without a verdict, List
    ''' mode hides the field when it has no text, and every other view mode shows it. Any
    ''' unrecognised visibility result falls through to False.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only List mode applies the emptiness test, so an edit or detail view still
                    ' shows a blank doctor's name field where the user can see it is missing.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' VB's = operator treats Nothing as equal to "", so a missing pupil
                            ' lookup and an empty stored name both hide the field in List mode.
                            ' For example, PupilID_PupilLK being Nothing gives PupilID_DoctorsName
                            ' = Nothing, the comparison is True, and the result is False.
                            If Me.PupilID_DoctorsName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Surgery name from the same pupil lookup, declared with a MaxLength of 256 like the doctor's
    ''' name. It is Nothing when the lookup is absent.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DoctorsSurgery Value)"
            Return PupilID_PupilLK?.DoctorsSurgery
        End Get
    End Property


    ''' <summary>
    ''' Same fallback rule as the doctor's name label: the user-code key "PupilID_DoctorsSurgery" is
    ''' tried first, then the language key "DoctorsSurgery" with the default "Doctors Surgery".
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("PupilID_DoctorsSurgery", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' Same decision as PupilID_DoctorsName_Visible but keyed on "PupilID_DoctorsSurgery". In List
    ''' mode the field is hidden when the surgery text is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' This evaluates PupilID_DoctorsSurgery, so in List mode each
                            ' visibility check also performs the design-mode test and the lookup
                            ' read.
                            If Me.PupilID_DoctorsSurgery = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Address text, declared with a MaxLength of 1000, the largest of the pupil fields here. Like
    ''' the others it passes through the ?. operator and can be Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DoctorsAddress Value)"
            Return PupilID_PupilLK?.DoctorsAddress
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "PupilID_DoctorsAddress" first, then localized
    ''' "DoctorsAddress" with the default "Doctors Address".
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("PupilID_DoctorsAddress", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' In List mode the address is hidden when it is Nothing or empty. Any other view mode shows it
    ''' unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.PupilID_DoctorsAddress = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Telephone number text, declared with a MaxLength of 20. It is read straight from the pupil
    ''' lookup with no reformatting.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DoctorsTelNo Value)"
            Return PupilID_PupilLK?.DoctorsTelNo
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "PupilID_DoctorsTelNo" first, then localized "DoctorsTelNo"
    ''' with the default "Doctors Tel No".
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("PupilID_DoctorsTelNo", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' The usual three-layer visibility rule applies, keyed on "PupilID_DoctorsTelNo". A blank or
    ''' missing number hides the field only in List mode.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.PupilID_DoctorsTelNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable date read from the pupil lookup. It is Nothing both when the lookup is absent and
    ''' when the stored date itself is empty, and the two cases cannot be told apart here.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.AssistedPurchaseDate
        End Get
    End Property


    ''' <summary>
    ''' The formatted text comes from user code when UserGetFormattedValue returns True. Otherwise
    ''' the date is rendered with the pattern dd-MMM-yy: two-digit day, abbreviated month name and
    ''' two-digit year. A missing date gives "".
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim lblDscu As String = ""
            If UserGetFormattedValue("PupilID_AssistedPurchaseDate", lblDscu) = False Then
                ' The pattern uses CurrentUICulture rather than CurrentCulture, so the month
                ' abbreviation follows the interface language. The Is Nothing guard leaves lblDscu
                ' as "" instead of formatting a null value.
                If PupilID_AssistedPurchaseDate Is Nothing = False Then lblDscu = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "PupilID_AssistedPurchaseDate" first, then localized
    ''' "AssistedPurchaseDate" with the default "Assisted Purchase Date".
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("PupilID_AssistedPurchaseDate", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If

            Return lblDscu
        End Get
    End Property


    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' A nullable date cannot be tested against "", so emptiness here means
                            ' Is Nothing. In List mode a pupil without a date, or without a
                            ' lookup, has this field hidden.
                            If Me.PupilID_AssistedPurchaseDate Is Nothing = True Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Short remission description from the remission lookup, declared with a MaxLength of 50. It
    ''' is Nothing when TuitionRemission_RemissionLK is Nothing.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property TuitionRemission_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"
            Return TuitionRemission_RemissionLK?.RemissionDsc
        End Get
    End Property


    ''' <summary>
    ''' The localized fallback key is "RemissionDsc", but its default text is just "Remission"
    ''' rather than a spelled-out field name.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionDsc_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("TuitionRemission_RemissionDsc", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' Same three-layer rule, keyed on "TuitionRemission_RemissionDsc". In List mode a missing
    ''' lookup and an empty description both hide the field, because Nothing = "" is True in VB.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.TuitionRemission_RemissionDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Longer remission description, declared with a MaxLength of 500, read from the same remission
    ''' lookup as RemissionDsc.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property TuitionRemission_RemissionFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionFullDsc Value)"
            Return TuitionRemission_RemissionLK?.RemissionFullDsc
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "TuitionRemission_RemissionFullDsc" first, then localized
    ''' "RemissionFullDsc" with the default "Remission Full".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionFullDsc_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("TuitionRemission_RemissionFullDsc", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' In List mode the full description is hidden when it is Nothing or empty; every other mode
    ''' shows it unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.TuitionRemission_RemissionFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' One-character remission type code. The formatted property maps "P" and "V" to text and
    ''' treats every other code as blank.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property TuitionRemission_RemissionType As String
        Get
            ' The design-mode placeholder "P" flows through
            ' TuitionRemission_RemissionType_Formatted, so designers show "Percentage Remission".
            If Bootstrapper.IsDesignMode Then Return "P"
            Return TuitionRemission_RemissionLK?.RemissionType
        End Get
    End Property


    ''' <summary>
    ''' When user code supplies no formatted text, the code is turned into a caption: "P" gives
    ''' "Percentage Remission", "V" gives "Value Remission", and Nothing or any other code gives "".
    ''' These captions are fixed strings and do not pass through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionType_Formatted As String
        Get
            Dim lblDscu As String = ""
            If UserGetFormattedValue("TuitionRemission_RemissionType", lblDscu) = False Then
                ' A missing lookup makes the type Nothing, and this branch returns "" for it
                ' before the code mapping is reached.
                If TuitionRemission_RemissionType Is Nothing Then
                    lblDscu = ""
                Else
                    Select Case TuitionRemission_RemissionType
                        Case "P"
                            lblDscu = "Percentage Remission"
                        Case "V"
                            lblDscu = "Value Remission"
                        Case Else
                            lblDscu = ""
                    End Select
                End If
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "TuitionRemission_RemissionType" first, then localized
    ''' "RemissionType" with the default "Remission Type".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionType_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("TuitionRemission_RemissionType", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' In List mode the type is hidden only when the code is Nothing or empty. An unmapped code
    ''' such as "X" stays visible even though its formatted text is "".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.TuitionRemission_RemissionType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the "P" option of RemissionType, keyed as the field name plus
    ''' "_PercentageRemission". Unlike the field-level property it ignores ViewMode and the stored
    ''' value: it shows whenever user code gives no verdict.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'always show by default
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the "V" option, keyed on "TuitionRemission_RemissionType_ValueRemission". It
    ''' follows the same rule as the "P" option, so user code can hide either choice on its own.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'always show by default
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Remission amount stored as a Single and read from the remission lookup. The design-mode
    ''' placeholder is 1.0.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property TuitionRemission_RemissionValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0
            Return TuitionRemission_RemissionLK?.RemissionValue
        End Get
    End Property


    ''' <summary>
    ''' When user code gives no text, the value is formatted with no format provider, so the decimal
    ''' separator follows CurrentCulture. This differs from the date field above, which uses
    ''' CurrentUICulture. For example, 12.5 gives "12.5" under a culture that uses a dot.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionValue_Formatted As String
        Get
            Dim lblDscu As String = ""
            If UserGetFormattedValue("TuitionRemission_RemissionValue", lblDscu) = False Then
                lblDscu = String.Format("{0:}", TuitionRemission_RemissionValue)
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "TuitionRemission_RemissionValue" first, then localized
    ''' "RemissionValue" with the default "Remission Value".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionValue_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("TuitionRemission_RemissionValue", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' Numeric fields count as empty when they are zero, so in List mode a remission value of 0 is
    ''' hidden just like a blank string.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Exactly 0 hides the value. Any non-zero amount, including a negative
                            ' one, keeps the field visible.
                            If Me.TuitionRemission_RemissionValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from the remission lookup telling whether the remission is available online. In design
    ''' mode it is False.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property TuitionRemission_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return TuitionRemission_RemissionLK?.AvailableOnline
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "TuitionRemission_AvailableOnline" first, then localized
    ''' "AvailableOnline" with the default "Available Online".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_AvailableOnline_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("TuitionRemission_AvailableOnline", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' Boolean flags have no emptiness test. Without a user-code verdict they are shown in every
    ''' view mode, so a False flag is still displayed in List mode, unlike a zero number.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from the remission lookup for availability on the schools portal. In design mode it is
    ''' False.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property TuitionRemission_AvailableForSchoolsPortal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return TuitionRemission_RemissionLK?.AvailableForSchoolsPortal
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "TuitionRemission_AvailableForSchoolsPortal" first, then
    ''' localized "AvailableForSchoolsPortal" with the default "Available For Schools Portal".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_AvailableForSchoolsPortal_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("TuitionRemission_AvailableForSchoolsPortal", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' Same Boolean visibility rule as AvailableOnline: Hide and Show from user code win,
    ''' Notspecified shows in all view modes, and anything else hides.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from the remission lookup for whether evidence is requested. In design mode it is
    ''' False.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property TuitionRemission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return TuitionRemission_RemissionLK?.RequestEvidence
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "TuitionRemission_RequestEvidence" first, then localized
    ''' "RequestEvidence" with the identical-looking default "Request Evidence".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RequestEvidence_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("TuitionRemission_RequestEvidence", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' As with the other Boolean flags, the result does not depend on the flag's value. Only the
    ''' user-code verdict can hide it.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_RequestEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid reference from the remission lookup. It is Nothing when the lookup is absent
    ''' or no funding is linked. In design mode a parsed placeholder Guid is returned instead.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property TuitionRemission_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionRemission_RemissionLK?.Funding
        End Get
    End Property


    ''' <summary>
    ''' The user-code key is "TuitionRemission_Funding", and the language key and the default text
    ''' are both "Funding".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_Funding_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("TuitionRemission_Funding", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' In List mode the funding field is hidden when the Guid is Nothing. A present Guid keeps it
    ''' visible whatever its value.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.TuitionRemission_Funding Is Nothing = True Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer holding service-type categories as bit flags.
    ''' TuitionRemission_ServiceTypeCategoryGroup_Formatted decodes it, testing the bits 1, 2, 4, 8,
    ''' 16, 32, 64, 128 and 256.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return TuitionRemission_RemissionLK?.ServiceTypeCategoryGroup
        End Get
    End Property


    ''' <summary>
    ''' When user code gives no text, every set flag adds its caption, joined with " And ". A value
    ''' of 0 gives "". Bits outside the nine tested values add nothing, so 512 alone also gives "".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim lblDscu As String = ""
            If UserGetFormattedValue("TuitionRemission_ServiceTypeCategoryGroup", lblDscu) = False Then
                ' VB's And on integers yields the masked value, and any non-zero result counts as
                ' True. So a value of 3 passes this test for bit 1 and later the test for bit 2.
                If TuitionRemission_ServiceTypeCategoryGroup And 1 Then
                    ' The separator goes in only after a first caption exists, so there is no
                    ' leading " And " and a single flag gives just its own name.
                    If lblDscu <> "" Then lblDscu &= " And "
                    lblDscu &= "Centre Tuition"
                End If

                ' The tests run in this fixed order, not in bit order: 1, 128, 16, 2, 256, 32, 4,
                ' 64, 8. So 129 gives "Centre Tuition And Exams" and 18 (16+2) gives "Resource
                ' Hire And School Tuition". Reordering these blocks changes the displayed text.
                If TuitionRemission_ServiceTypeCategoryGroup And 128 Then
                    If lblDscu <> "" Then lblDscu &= " And "
                    lblDscu &= "Exams"
                End If

                If TuitionRemission_ServiceTypeCategoryGroup And 16 Then
                    If lblDscu <> "" Then lblDscu &= " And "
                    lblDscu &= "Resource Hire"
                End If

                If TuitionRemission_ServiceTypeCategoryGroup And 2 Then
                    If lblDscu <> "" Then lblDscu &= " And "
                    lblDscu &= "School Tuition"
                End If

                ' Bit 256 is the highest flag tested. With all nine flags set (511), all nine
                ' captions appear in this block order.
                If TuitionRemission_ServiceTypeCategoryGroup And 256 Then
                    If lblDscu <> "" Then lblDscu &= " And "
                    lblDscu &= "Studies"
                End If

                If TuitionRemission_ServiceTypeCategoryGroup And 32 Then
                    If lblDscu <> "" Then lblDscu &= " And "
                    lblDscu &= "Auditions"
                End If

                ' The caption for bit 4 is the literal "HomeTuition". These captions are fixed
                ' text and do not pass through XperiosLanguage.
                If TuitionRemission_ServiceTypeCategoryGroup And 4 Then
                    If lblDscu <> "" Then lblDscu &= " And "
                    lblDscu &= "HomeTuition"
                End If

                If TuitionRemission_ServiceTypeCategoryGroup And 64 Then
                    If lblDscu <> "" Then lblDscu &= " And "
                    lblDscu &= "Events"
                End If

                If TuitionRemission_ServiceTypeCategoryGroup And 8 Then
                    If lblDscu <> "" Then lblDscu &= " And "
                    lblDscu &= "Group Membership"
                End If
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' The label uses the user-code key "TuitionRemission_ServiceTypeCategoryGroup" first, then
    ''' localized "ServiceTypeCategoryGroup" with the default "Service Type Category Group".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim lblDscu As String = ""
            If UserGetLabelDsc("TuitionRemission_ServiceTypeCategoryGroup", lblDscu) = False Then
                lblDscu = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            End If

            Return lblDscu
        End Get
    End Property


    ''' <summary>
    ''' In List mode a group value of 0, meaning no category bits set, hides the field. Any non-zero
    ''' value shows it, even one whose formatted text is "".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.TuitionRemission_ServiceTypeCategoryGroup = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the bit-1 category option, keyed as the field name plus "_CentreTuition".
    ''' Like the RemissionType options, it ignores ViewMode and the stored flags and shows unless
    ''' user code hides it.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'always show by default
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the bit-128 option, keyed on
    ''' "TuitionRemission_ServiceTypeCategoryGroup_Exams". It uses the same user-code-first rule,
    ''' with Notspecified showing.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'always show by default
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the bit-16 option, keyed with the "_ResourceHire" suffix. It is shown by
    ''' default and hidden only by user code or an unrecognised verdict.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'always show by default
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the bit-2 option, keyed with the "_SchoolTuition" suffix. It is independent
    ''' of whether bit 2 is actually set in the stored value.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'always show by default
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the bit-256 option, keyed with the "_Studies" suffix. It follows the same
    ''' default-show rule as the other category options.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'always show by default
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the bit-32 option, keyed with the "_Auditions" suffix. Like every
    ''' option-level property here, it never consults ViewMode.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True 'force if custom ocde says so
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'always show by default
                Case Else 'hide by default
                    Return False
            End Select
        End Get
    End Property

End Class
