' Exposes fields of the applicant's linked pupil record, from PupilID_PupilLK, as read-only
' properties ready for display. Each field uses up to four getters. The value getter returns a
' fixed placeholder in design mode and a default when no pupil is linked. The _Label getter lets
' UserGetLabelDsc supply the caption before falling back to XperiosLanguage. The _Visible getter
' lets UserCodeCheckVisibility force Hide or Show before a default rule applies, and date fields
' add a _Formatted getter that UserGetFormattedValue can override. Visibility and formatting call
' the value getters again, so every read reflects PupilID_PupilLK and ViewMode at that moment, and
' nothing is cached.
Imports Microsoft
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.CoreViewModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.CoreClasses

Partial Public Class TuitionApplicantViewModel

#Region "PupilID_ZendevioContactID"
    ''' <summary>
    ''' Visibility of the contact identifier for the linked pupil. The override hook is consulted
    ''' first, and only a result other than Hide or Show reaches the mode-based rule.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            ' The hook is keyed by the property name as a string literal. Renaming the property
            ' without changing this literal would leave any per-field override tied to the old
            ' name.
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' This is the default rule for an optional value. In Edit mode the field
                    ' is shown even when empty. In every other mode it is hidden while
                    ' PupilID_ZendevioContactID has no value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' Example outside Edit: Nothing gives HasValue False, so the field is
                            ' hidden. Any stored value, including a default one, gives True and
                            ' shows it.
                            Select Case PupilID_ZendevioContactID.HasValue
                                Case False
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_BlockAllCommunication"
    ''' <summary>
    ''' VSEditor ties this property to the BlockAllCommunication column of tblContact, while the
    ''' neighbouring fields name tblPupil. The getter still reads the flag from the PupilID_PupilLK
    ''' object.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' In design mode the getter returns False before PupilID_PupilLK is read, so no pupil
            ' lookup runs there.
            If IsDesignMode = True Then Return False
            ' PupilID_PupilLK is read once into a local, so the null check and the field read use
            ' the same object.
            Dim ActivePupil = PupilID_PupilLK
            ' With no linked pupil the flag reads as False, which a caller cannot tell apart from
            ' a stored False.
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            ' RetVal starts empty and is passed to UserGetLabelDsc. When the hook returns True,
            ' whatever it left in RetVal becomes the label, even if it is still empty.
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", RetVal) = False Then
                ' Otherwise the caption comes from XperiosLanguage by the key
                ' BlockAllCommunication, with the English text passed as the second argument.
                RetVal = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' This inner Select Case on ViewMode has only Case Else, so the default rule
                    ' shows the checkbox in every mode. Only the hook can hide it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_Archive"
    ''' <summary>
    ''' Caption for the Archive field. A True from UserGetLabelDsc keeps the hook's text; otherwise
    ''' the language key Archive is looked up with Archive as its default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_Archive", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            ' Hide and Show from the hook take precedence, and any other hook result falls through
            ' to a default of visible.
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' There is no mode-specific branch, so Edit and every other ViewMode give the
                    ' same True.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_Contact2IncludeInCorrespondence"
    ''' <summary>
    ''' Maps to tblPupil.Contact2IncludeInCorrespondence. The getter passes the flag straight
    ''' through from the linked pupil and returns False in design mode or when no pupil is linked.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.Contact2IncludeInCorrespondence
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim RetVal = ""
            ' The override key must match the property name exactly for a custom caption to reach
            ' this field.
            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' This is a Boolean field, so the default rule has no empty case and shows the
                    ' field in every mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_MatureStudent"
    ''' <summary>
    ''' Maps to tblPupil.MatureStudent. The value is False both in design mode and when
    ''' PupilID_PupilLK is Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.MatureStudent
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_MatureStudent", RetVal) = False Then
                ' The language key is MatureStudent and the default text is Mature Student, used
                ' when UserGetLabelDsc returns False.
                RetVal = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' As with the other Boolean fields, only UserCodeCheckVisibility can hide this
                    ' one. The mode-based default is always visible.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_Pronouns"
    ''' <summary>
    ''' VSEditor carries MaxLength:=30 for the Pronouns column. The getter itself neither trims nor
    ''' checks length and returns whatever the pupil object holds.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' The design-mode placeholder is not empty, so the visibility rule below sees a value
            ' there and shows the field outside Edit.
            If IsDesignMode = True Then Return "(Pronouns Value)"
            Dim ActivePupil = PupilID_PupilLK
            ' Returns Nothing rather than an empty string when no pupil is linked. Callers that
            ' concatenate or measure the value must allow for Nothing.
            If ActivePupil Is Nothing Then Return Nothing
            Return ActivePupil.Pronouns
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_Pronouns", RetVal) = False Then
                ' The language key and the default text are both Pronouns.
                RetVal = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Edit mode shows the field whether or not it holds text. Every other mode
                    ' depends on the value check below.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' Select Case compares strings with VB's = operator, and under it
                            ' Nothing equals "". A missing pupil and an empty Pronouns therefore
                            ' both hide the field outside Edit. A value of a single space is not
                            ' equal to "" and keeps the field visible.
                            Select Case PupilID_Pronouns
                                Case ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_GenderSelfIdentify"
    ''' <summary>
    ''' Maps to tblPupil.GenderSelfIdentify, with the same MaxLength:=30 annotation as Pronouns. The
    ''' value passes through without change.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            ' The placeholder text "(GenderSelfIdentify Value)" is returned only in design mode
            ' and is never read from the pupil.
            If IsDesignMode = True Then Return "(GenderSelfIdentify Value)"
            Dim ActivePupil = PupilID_PupilLK
            ' With no linked pupil the value is Nothing, which the visibility check below treats
            ' as empty.
            If ActivePupil Is Nothing Then Return Nothing
            Return ActivePupil.GenderSelfIdentify
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_GenderSelfIdentify", RetVal) = False Then
                ' The default caption is Gender Self Identify, looked up under the key
                ' GenderSelfIdentify.
                RetVal = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' Example outside Edit: a stored value of "X" shows the field, while
                            ' "" or Nothing hides it. In Edit mode the field is shown before this
                            ' check is reached.
                            Select Case PupilID_GenderSelfIdentify
                                Case ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_EthnicitySelfIdentify"
    ''' <summary>
    ''' Maps to tblPupil.EthnicitySelfIdentify and follows the same optional-text pattern as the two
    ''' fields above it.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            ' In design mode this placeholder makes the field count as filled, so the field is
            ' visible in every mode there unless the hook hides it.
            If IsDesignMode = True Then Return "(EthnicitySelfIdentify Value)"
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return Nothing
            ' The property value is returned as stored, and leading or trailing spaces are kept.
            Return ActivePupil.EthnicitySelfIdentify
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", RetVal) = False Then
                ' UserGetLabelDsc takes precedence. Without it, the key EthnicitySelfIdentify
                ' gives the caption, defaulting to Ethnicity Self Identify.
                RetVal = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' The value getter runs again here, so PupilID_PupilLK is read once
                            ' more on each visibility check.
                            Select Case PupilID_EthnicitySelfIdentify
                                Case ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_FSM"
    ''' <summary>
    ''' Maps to tblPupil.FSM, and the getter reads the FSM flag straight from the linked pupil.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.FSM
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_FSM", RetVal) = False Then
                ' Both the language key and the default text are FSM, so without a translation the
                ' caption shows the bare FSM text.
                RetVal = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Default rule for this flag: visible in every mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_PupilPremium"
    ''' <summary>
    ''' Maps to tblPupil.PupilPremium. It falls back to False in design mode and when no pupil is
    ''' linked.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.PupilPremium
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_PupilPremium", RetVal) = False Then
                ' The default caption inserts a space, Pupil Premium, while the lookup key stays
                ' PupilPremium.
                RetVal = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Only Hide from UserCodeCheckVisibility can hide this field. Every other path
                    ' ends in True.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate1"
    ''' <summary>
    ''' Nullable date mapped to tblPupil.ConsentDate1. An absent date stays Nothing here instead of
    ''' becoming a default Date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            ' In design mode the literal is converted to 1 January 2000 by VB's culture-aware
            ' string-to-Date conversion. The _Formatted and _Visible getters then have a date to
            ' work with.
            If IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Dim ActivePupil = PupilID_PupilLK
            ' Nothing returned from a Date? getter gives a Nullable with HasValue False, which the
            ' formatting and visibility getters treat as no date.
            If ActivePupil Is Nothing Then Return Nothing
            Return ActivePupil.ConsentDate1
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim RetVal = ""
            ' UserGetFormattedValue may supply the display text. When it returns True, its RetVal
            ' is returned as-is and the built-in format is skipped.
            If UserGetFormattedValue("PupilID_ConsentDate1", RetVal) = False Then
                ' The built-in text uses dd-MMM-yy under CurrentUICulture, not CurrentCulture.
                ' Under an English UI culture, 5 March 2021 becomes 05-Mar-21, and under other UI
                ' cultures the month abbreviation follows that culture. With no date the result
                ' stays the empty string.
                If PupilID_ConsentDate1.HasValue Then RetVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentDate1", RetVal) = False Then
                ' The caption key is ConsentDate1, with Consent Date 1 as the default text.
                RetVal = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' Example in a mode other than Edit: a recorded consent date keeps the
                            ' field visible, and a missing one hides it. Edit mode returns True
                            ' before this check.
                            Select Case PupilID_ConsentDate1.HasValue
                                Case False
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate2"
    ''' <summary>
    ''' Second nullable consent date, mapped to tblPupil.ConsentDate2 and read from the linked pupil
    ''' in the same way as ConsentDate1.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            ' In design mode this date formats to 01-Jan-00 through the _Formatted getter under an
            ' English UI culture.
            If IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return Nothing
            Return ActivePupil.ConsentDate2
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim RetVal = ""
            If UserGetFormattedValue("PupilID_ConsentDate2", RetVal) = False Then
                ' Only two year digits are kept, so 31 December 1999 shows as 31-Dec-99 and 1
                ' January 2000 as 01-Jan-00. The century is not visible in the text.
                If PupilID_ConsentDate2.HasValue Then RetVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentDate2", RetVal) = False Then
                ' The language key is ConsentDate2 and the default text is Consent Date 2.
                RetVal = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' HasValue is read from a fresh call to the value getter, not from a
                            ' stored result.
                            Select Case PupilID_ConsentDate2.HasValue
                                Case False
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate3"
    ''' <summary>
    ''' Maps to tblPupil.ConsentDate3, with the same nullable handling as the earlier consent dates.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            If IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return Nothing
            ' Whatever Date? the pupil object holds is passed through, including a date with a
            ' time part.
            Return ActivePupil.ConsentDate3
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim RetVal = ""
            If UserGetFormattedValue("PupilID_ConsentDate3", RetVal) = False Then
                ' The dd-MMM-yy pattern drops any time part, so 2 June 2022 at 14:30 still shows
                ' as 02-Jun-22 under an English UI culture.
                If PupilID_ConsentDate3.HasValue Then RetVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentDate3", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' A field that is empty stays hidden in non-Edit modes even if its
                            ' label has been overridden. Only the visibility hook can force it to
                            ' show.
                            Select Case PupilID_ConsentDate3.HasValue
                                Case False
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate4"
    ''' <summary>
    ''' Maps to tblPupil.ConsentDate4.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            If IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return Nothing
            Return ActivePupil.ConsentDate4
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim RetVal = ""
            If UserGetFormattedValue("PupilID_ConsentDate4", RetVal) = False Then
                ' The value getter is called twice here, once for HasValue and once for
                ' formatting, and each call reads PupilID_PupilLK again.
                If PupilID_ConsentDate4.HasValue Then RetVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentDate4", RetVal) = False Then
                ' Caption lookup for ConsentDate4, with Consent Date 4 as the fallback text.
                RetVal = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' Same rule as the other consent dates: Edit shows the field, and
                            ' elsewhere the date must be present for it to show.
                            Select Case PupilID_ConsentDate4.HasValue
                                Case False
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate5"
    ''' <summary>
    ''' Maps to tblPupil.ConsentDate5.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            If IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return Nothing
            ' With no linked pupil the earlier guard has already returned Nothing, so this line
            ' runs only when a pupil exists.
            Return ActivePupil.ConsentDate5
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim RetVal = ""
            If UserGetFormattedValue("PupilID_ConsentDate5", RetVal) = False Then
                ' Under an English UI culture a date of 9 November 2023 becomes 09-Nov-23. A blank
                ' RetVal remains when no date is held.
                If PupilID_ConsentDate5.HasValue Then RetVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentDate5", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' Returns False only outside Edit and only when ConsentDate5 is
                            ' Nothing.
                            Select Case PupilID_ConsentDate5.HasValue
                                Case False
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate6"
    ''' <summary>
    ''' Maps to tblPupil.ConsentDate6, the highest-numbered consent date in this set.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            If IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return Nothing
            Return ActivePupil.ConsentDate6
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim RetVal = ""
            If UserGetFormattedValue("PupilID_ConsentDate6", RetVal) = False Then
                ' The format is applied with CurrentUICulture, so changing the thread's UI culture
                ' changes this text on the next read without any reload.
                If PupilID_ConsentDate6.HasValue Then RetVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentDate6", RetVal) = False Then
                ' The language key is ConsentDate6 and the default caption is Consent Date 6.
                RetVal = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Edit
                            Return True
                        Case Else
                            ' In Edit mode this check is skipped, so the field shows even when no
                            ' sixth consent date exists.
                            Select Case PupilID_ConsentDate6.HasValue
                                Case False
                                    Return False
                                Case Else
                                    Return True
                            End Select
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven1"
    ''' <summary>
    ''' Boolean consent flags one to five map to the tblPupil columns ConsentGiven1 to
    ''' ConsentGiven5. Each reads False when no pupil is linked.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.ConsentGiven1
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentGiven1", RetVal) = False Then
                ' Caption key ConsentGiven1, with default text Consent Given 1.
                RetVal = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' The flag is visible in every mode unless the hook returns Hide.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven2"
    ''' <summary>
    ''' Maps to tblPupil.ConsentGiven2, passed through from the linked pupil.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.ConsentGiven2
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentGiven2", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' There is no empty case for a Boolean, so False and True both leave the
                    ' checkbox visible.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven3"
    ''' <summary>
    ''' Maps to tblPupil.ConsentGiven3.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.ConsentGiven3
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentGiven3", RetVal) = False Then
                ' The caption comes from the hook when UserGetLabelDsc returns True, otherwise
                ' from the key ConsentGiven3.
                RetVal = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven4"
    ''' <summary>
    ''' Maps to tblPupil.ConsentGiven4. Design mode gives False without reading PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.ConsentGiven4
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentGiven4", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' The default rule ignores ViewMode here and returns True.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven5"
    ''' <summary>
    ''' Maps to tblPupil.ConsentGiven5, the last consent flag read from the linked pupil.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim ActivePupil = PupilID_PupilLK
            If ActivePupil Is Nothing Then Return False
            Return ActivePupil.ConsentGiven5
        End Get
    End Property
    ''' <summary>
    ''' Caption for ConsentGiven5. It can be overridden through UserGetLabelDsc and otherwise uses
    ''' the key ConsentGiven5 with default text Consent Given 5.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim RetVal = ""
            If UserGetLabelDsc("PupilID_ConsentGiven5", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return RetVal
        End Get
    End Property
#End Region

End Class
