' Exposes pupil fields on this view model as read-only properties, each read through the
' PupilID_PupilLK lookup view model rather than stored here. Most fields pair a value getter with
' a _Label getter and a _Visible getter. The _Label getter asks UserGetLabelDsc first and falls
' back to a XperiosLanguage string. The _Visible getter asks UserCodeCheckVisibility first and
' falls back to rules keyed on ViewMode. Date fields also get a _Formatted getter that asks
' UserGetFormattedValue first and otherwise renders the date with the current UI culture. Nothing
' is cached: every value get reads the lookup again, and the visibility and formatting getters
' call the value getters, so each binding refresh repeats that read.
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy.Services
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Interfaces
Imports SQLitePCL
Imports SQLitePCL.raw

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "PupilID_BlockAllCommunication field-list"
    ''' <summary>
    ''' Only a visibility flag is defined for this field. A Hide or Show answer from the user-code
    ''' hook decides outright; with Notspecified the flag is True in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            ' The hook is keyed by the field name without any suffix, the same key form that the
            ' label and formatting hooks below receive.
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Under Notspecified the Update, Insert, Delete and Else branches all return True,
                ' so ViewMode never changes the result here; editing one branch affects only that
                ' mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified;
            ' such a value hides the field.
            Return False

        End Get
    End Property
#End Region

#Region "PupilID_Archive field-list"

    ''' <summary>
    ''' The hook is asked with the prefixed name PupilID_Archive, while the language lookup uses the
    ''' bare key Archive.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            ' DefaultLabel starts empty and is handed to the hook; a False answer means no user
            ' label applies, so the language string with fallback text Archive is used.
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_Archive", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            ' On a True answer, whatever DefaultLabel holds after the call is returned, which is
            ' the empty string if the hook left it untouched.
            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Same decision order as the other Boolean-style fields: hook first, then ViewMode, and every
    ''' mode shows the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            ' An unrecognised hook answer ends here and hides the Archive field.
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_Contact2IncludeInCorrespondence field-list"

    ''' <summary>
    ''' The attribute ties this value to the Contact2IncludeInCorrespondence column of tblPupil.
    ''' There is no setter, so a binding cannot write the flag back through this property.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' In designer mode the lookup is never touched, and the checkbox renders
                ' unchecked.
                Return False
            End If

            ' The lookup is read once into a local, so the null check and the field read see the
            ' same object even if PupilID_PupilLK changes between them.
            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' With no pupil looked up the flag reads False, which a caller cannot tell apart from
            ' a stored False.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.Contact2IncludeInCorrespondence

        End Get
    End Property

    ''' <summary>
    ''' Label lookup for the contact flag; the language key drops the PupilID_ prefix.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", DefaultLabel) = False Then
                ' When no user label applies, the spaced text Contact 2 Include In Correspondence
                ' is the fallback if the language table has no entry for the key.
                Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Visibility of the contact flag does not depend on its value, unlike the text and date fields
    ''' further down.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Every ViewMode branch under Notspecified yields True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_MatureStudent field-list"

    ''' <summary>
    ''' Read-only mirror of the MatureStudent column of tblPupil, taken from the pupil lookup on
    ''' each get.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' The designer placeholder is an unchecked box.
                Return False
            End If

            ' A missing pupil gives False rather than Nothing because the property is a plain
            ' Boolean.
            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.MatureStudent

        End Get
    End Property

    ''' <summary>
    ''' The hook is consulted before the language table, so a user label overrides the translated
    ''' Mature Student text.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_MatureStudent", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Shown in all view modes unless the hook answers Hide.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_Pronouns field-list"

    ''' <summary>
    ''' MaxLength:=30 on the attribute records the column width; this getter neither truncates nor
    ''' checks the length.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' The designer placeholder is non-empty, so in designer mode the Update-mode rule
                ' in PupilID_Pronouns_Visible treats the field as filled and shows it.
                Return "(Pronouns Value)"
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' Unlike the Boolean fields, a missing pupil yields Nothing here rather than an empty
            ' string.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return Nothing

            Return Pupil_As_LKPupilViewModel.Pronouns

        End Get
    End Property

    ''' <summary>
    ''' Label resolved the same way as the other fields: user label first, then the Pronouns
    ''' language key.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_Pronouns", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Only Update mode depends on the value: there a blank Pronouns field is hidden, while all
    ''' other modes show it.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            ' VB string = treats Nothing as equal to "". So a missing pupil
                            ' (Nothing) and an empty Pronouns value both give True here, and the
                            ' field is hidden in Update mode. This comparison calls the getter,
                            ' which re-reads the lookup.
                            If Me.PupilID_Pronouns = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        ' Insert, Delete and any other mode show the field even when it is empty,
                        ' so the user can see and fill the blank.
                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only for a hook answer outside the three handled values.
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_GenderSelfIdentify field-list"

    ''' <summary>
    ''' Mirrors the GenderSelfIdentify column with a recorded width of 30; read-only like the other
    ''' pupil fields here.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' Non-empty designer text, which keeps the field visible under the Update rule
                ' while designing.
                Return "(GenderSelfIdentify Value)"
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' An empty lookup gives Nothing, which the visibility check below treats as empty.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return Nothing

            Return Pupil_As_LKPupilViewModel.GenderSelfIdentify

        End Get
    End Property

    ''' <summary>
    ''' The fallback display text is Gender Self Identify when neither a user label nor a
    ''' translation exists.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_GenderSelfIdentify", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Follows the Pronouns pattern: the value decides visibility only in Update mode.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            ' A value of Nothing or "" compares equal to "", so either one hides
                            ' the field while updating.
                            If Me.PupilID_GenderSelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        ' Any mode other than Update shows the field regardless of its content.
                        Case Else
                            Return True
                    End Select

            End Select
            ' Hidden when the hook returns an unhandled value.
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_EthnicitySelfIdentify field-list"

    ''' <summary>
    ''' Read-only view of the EthnicitySelfIdentify column, with a recorded maximum length of 30.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' Designer mode returns fixed text and never reads the lookup.
                Return "(EthnicitySelfIdentify Value)"
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' No pupil means Nothing, and Update-mode visibility then hides the field.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return Nothing

            Return Pupil_As_LKPupilViewModel.EthnicitySelfIdentify

        End Get
    End Property

    ''' <summary>
    ''' Label key EthnicitySelfIdentify, with fallback text Ethnicity Self Identify.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_EthnicitySelfIdentify", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Hook answer first, then ViewMode; only Update mode inspects the value.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            ' Empty or Nothing both count as blank here, so the field is hidden in
                            ' Update mode; a value such as a 5-character entry keeps it shown.
                            If Me.PupilID_EthnicitySelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        ' Insert, Delete and unlisted modes always show this field.
                        Case Else
                            Return True
                    End Select

            End Select
            ' Unhandled hook answers hide the field.
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_FSM field-list"

    ''' <summary>
    ''' Mirrors the FSM column of tblPupil as a read-only flag.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' The designer shows the flag as False.
                Return False
            End If

            ' A missing pupil reads as False.
            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.FSM

        End Get
    End Property

    ''' <summary>
    ''' The language key and the fallback text are both FSM, so without a translation the label
    ''' shows those three letters.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_FSM", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' This flag's visibility ignores its value; every mode shows it unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            ' Only an unexpected hook answer reaches this line.
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_PupilPremium field-list"

    ''' <summary>
    ''' Read-only mirror of the PupilPremium column, fetched from the pupil lookup each time.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' Designer mode returns False without touching PupilID_PupilLK.
                Return False
            End If

            ' With no pupil, the getter returns False rather than failing.
            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.PupilPremium

        End Get
    End Property

    ''' <summary>
    ''' Fallback label text is Pupil Premium when no user label or translation is found.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_PupilPremium", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Always visible under Notspecified, whatever the mode.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            ' Hidden only for a hook answer outside Hide, Show and Notspecified.
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentDate1 field-list"

    ''' <summary>
    ''' Date? lets an unset consent date be told apart from a real one; both the Formatted and the
    ''' Visible getters rely on HasValue.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the placeholder text with the current culture settings; this line
                ' runs only in designer mode.
                Return CDate("01-Jan-2000")
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' Return Nothing from a Date? getter gives an empty nullable, so HasValue is False
            ' afterwards.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return Nothing

            Return Pupil_As_LKPupilViewModel.ConsentDate1

        End Get
    End Property

    ''' <summary>
    ''' The display text asks the UserGetFormattedValue hook first; only when it answers False is
    ''' the date formatted here.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim DefaultValue As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate1", DefaultValue) = False Then
                ' The date getter is called twice, once for HasValue and once for the value, and
                ' each call reads the lookup again.
                If Me.PupilID_ConsentDate1.HasValue = True Then
                    ' In the pattern, dd pads the day to two digits (day 7 becomes 07), MMM is the
                    ' month abbreviation from CurrentUICulture, and yy keeps the last two year
                    ' digits. The UI language therefore picks the month name.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate1)
                End If
            End If

            ' Reached either when the hook answered True, returning its DefaultValue, or when no
            ' date is set, giving the empty string.
            Return DefaultValue

        End Get
    End Property

    ''' <summary>
    ''' Label key ConsentDate1, with fallback text Consent Date 1.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate1", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Date visibility mirrors the text fields: only Update mode looks at the value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            ' An unset date, including the missing-pupil case that returns
                            ' Nothing, hides the field in Update mode.
                            If Me.PupilID_ConsentDate1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        ' Other modes show the date even when it is empty.
                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentDate2 field-list"

    ''' <summary>
    ''' Second consent date, read-only and nullable, mirroring the ConsentDate2 column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' Same culture-parsed designer placeholder as the other consent dates.
                Return CDate("01-Jan-2000")
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' A missing pupil yields an empty Date?, not a default date.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return Nothing

            Return Pupil_As_LKPupilViewModel.ConsentDate2

        End Get
    End Property

    ''' <summary>
    ''' The hook overrides formatting; otherwise the same dd-MMM-yy rendering as ConsentDate1
    ''' applies.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim DefaultValue As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate2", DefaultValue) = False Then
                If Me.PupilID_ConsentDate2.HasValue = True Then
                    ' The nullable is passed straight to String.Format, which formats the date it
                    ' holds; this line is only reached once HasValue is True.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate2)
                End If
            End If

            ' Empty string when there is no date and the hook declined.
            Return DefaultValue

        End Get
    End Property

    ''' <summary>
    ''' Fallback label text Consent Date 2.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate2", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Shown in all modes except Update with an unset date, unless the hook decides.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            ' HasValue False covers both a blank column and a missing pupil.
                            If Me.PupilID_ConsentDate2.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select
            ' Unhandled hook answers hide the field.
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentDate3 field-list"

    ''' <summary>
    ''' Third consent date, read-only, taken from the pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' The designer sees a fixed parsed date so the _Formatted getter has something to
                ' render.
                Return CDate("01-Jan-2000")
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' Nothing here becomes an empty nullable date.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return Nothing

            Return Pupil_As_LKPupilViewModel.ConsentDate3

        End Get
    End Property

    ''' <summary>
    ''' Formatted text for ConsentDate3: hook first, then the culture-formatted date, else "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim DefaultValue As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate3", DefaultValue) = False Then
                If Me.PupilID_ConsentDate3.HasValue = True Then
                    ' Two-digit day and year with an abbreviated month name, e.g. day 3 gives 03.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate3)
                End If
            End If

            Return DefaultValue

        End Get
    End Property

    ''' <summary>
    ''' Label resolves to Consent Date 3 when nothing else supplies it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate3", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Visibility depends on the date only in Update mode.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            ' Hidden while updating when the date is unset.
                            If Me.PupilID_ConsentDate3.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentDate4 field-list"

    ''' <summary>
    ''' Fourth consent date, a nullable read-only mirror of the tblPupil column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder parsed with CDate under the current culture.
                Return CDate("01-Jan-2000")
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' Empty nullable when no pupil is looked up.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return Nothing

            Return Pupil_As_LKPupilViewModel.ConsentDate4

        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue can replace the text entirely; when it answers True, whatever
    ''' DefaultValue holds after the call is returned.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim DefaultValue As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate4", DefaultValue) = False Then
                If Me.PupilID_ConsentDate4.HasValue = True Then
                    ' Formatting uses CurrentUICulture, so month abbreviations follow the
                    ' interface language.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate4)
                End If
            End If

            Return DefaultValue

        End Get
    End Property

    ''' <summary>
    ''' Fallback label Consent Date 4.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate4", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Update mode hides an empty date; Insert, Delete and other modes always show it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            ' An unset value, from the column or from a missing pupil, hides the
                            ' field.
                            If Me.PupilID_ConsentDate4.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentDate5 field-list"

    ''' <summary>
    ''' Fifth consent date, read through the pupil lookup on each access.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' Fixed designer value; the lookup is skipped entirely.
                Return CDate("01-Jan-2000")
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' Returns an empty Date? when there is no pupil.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return Nothing

            Return Pupil_As_LKPupilViewModel.ConsentDate5

        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-format order as the other consent dates.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim DefaultValue As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate5", DefaultValue) = False Then
                If Me.PupilID_ConsentDate5.HasValue = True Then
                    ' Only reached with a value present, so the format never sees an empty
                    ' nullable.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate5)
                End If
            End If

            ' Returns the hook's value when it answered True, otherwise "" for a blank date.
            Return DefaultValue

        End Get
    End Property

    ''' <summary>
    ''' Fallback label Consent Date 5.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate5", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' The hook decides first; under Notspecified only Update mode hides a blank date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            ' HasValue False hides the field during Update.
                            If Me.PupilID_ConsentDate5.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentDate6 field-list"

    ''' <summary>
    ''' Sixth consent date, a read-only nullable taken from the pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder parsed from text under the current culture.
                Return CDate("01-Jan-2000")
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' A missing pupil gives an empty nullable.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return Nothing

            Return Pupil_As_LKPupilViewModel.ConsentDate6

        End Get
    End Property

    ''' <summary>
    ''' Formatted text for ConsentDate6; the hook takes precedence over the built-in pattern.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim DefaultValue As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate6", DefaultValue) = False Then
                If Me.PupilID_ConsentDate6.HasValue = True Then
                    ' Second read of the date getter, and a second trip through PupilID_PupilLK.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate6)
                End If
            End If

            ' "" when the hook declined and no date is set.
            Return DefaultValue

        End Get
    End Property

    ''' <summary>
    ''' Fallback label Consent Date 6.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate6", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Blank dates are hidden only in Update mode.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            ' Covers both an unset column and a missing pupil.
                            If Me.PupilID_ConsentDate6.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentGiven1 field-list"

    ''' <summary>
    ''' First consent flag, a read-only Boolean mirror of the ConsentGiven1 column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                ' Unchecked in the designer.
                Return False
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' A missing pupil reads as not given (False).
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.ConsentGiven1

        End Get
    End Property

    ''' <summary>
    ''' Fallback label Consent Given 1.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven1", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' A consent flag is visible in every mode unless the hook says Hide, whatever its value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentGiven2 field-list"

    ''' <summary>
    ''' Second consent flag from the pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' No pupil reads as False.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.ConsentGiven2

        End Get
    End Property

    ''' <summary>
    ''' Fallback label Consent Given 2.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven2", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Visible in all view modes under Notspecified.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentGiven3 field-list"

    ''' <summary>
    ''' Third consent flag, read-only.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' A missing lookup gives False.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.ConsentGiven3

        End Get
    End Property

    ''' <summary>
    ''' Fallback label Consent Given 3.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven3", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Hook first; otherwise always shown.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentGiven4 field-list"

    ''' <summary>
    ''' Fourth consent flag mirrored from tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' False when no pupil is present.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.ConsentGiven4

        End Get
    End Property

    ''' <summary>
    ''' Fallback label Consent Given 4.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven4", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Shown in every mode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentGiven5 field-list"

    ''' <summary>
    ''' Fifth consent flag from the pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' No pupil reads as False.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.ConsentGiven5

        End Get
    End Property

    ''' <summary>
    ''' Fallback label Consent Given 5.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven5", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If

            Return DefaultLabel

        End Get

    End Property

    ''' <summary>
    ''' Visibility ignores the flag's value; the hook or the default True decides.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.Update
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Insert
                            Return True
                        Case TortenixCoreEnums.ViewMode_Enum.Delete
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False

        End Get
    End Property
#End Region


#Region "PupilID_ConsentGiven6 field-list"

    ''' <summary>
    ''' Sixth consent flag, a read-only Boolean taken from the pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            '20231205: Performance hit
            '-----------------------
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim Pupil_As_LKPupilViewModel = Me.PupilID_PupilLK
            ' A missing pupil gives False.
            If Pupil_As_LKPupilViewModel Is Nothing Then Return False

            Return Pupil_As_LKPupilViewModel.ConsentGiven6

        End Get
    End Property

    ''' <summary>
    ''' User label first, then the ConsentGiven6 language key with fallback text Consent Given 6.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven6", DefaultLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If

            Return DefaultLabel

        End Get

    End Property

#End Region

End Class
