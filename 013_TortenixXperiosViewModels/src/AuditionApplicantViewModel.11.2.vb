Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models.Tables
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel
        ''' <summary>
        ''' Each field follows one pattern: a value, an optional _Formatted text, a _Label and a
        ''' _Visible rule. The _Visible rule always asks UserCodeCheckVisibility first.
        ''' </summary>
        Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
            Get
                ' UserCodeCheckVisibility decides first. Only DetermineValue falls through to the
                ' value-based rule below, and any result not named in the Select hides the field.
                Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        ' Outside view mode 0 the field is always shown. In mode 0 it is shown
                        ' only when the contact supplies a value.
                        If ViewMode = 0 Then
                            Return If(Booker_ZendevioContactID Is Nothing, False, True)
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblContact", "BusinessType")>
        Public ReadOnly Property Booker_BusinessType As System.Guid?
            Get
                ' Design mode returns before Booker_ContactLK is read, so the designer never needs
                ' a loaded contact. The same early return opens every value property here.
                If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

                ' ?. yields Nothing when Booker_ContactLK is Nothing, and the visibility rule
                ' reads that as no value.
                Return Booker_ContactLK?.BusinessType
            End Get
        End Property
        Public ReadOnly Property Booker_BusinessType_Label As String
            Get
                Dim S As String = ""
                ' S starts empty and keeps whatever UserGetLabelDsc writes when it returns True.
                ' Only a False result falls back to the translated text. The override key keeps
                ' the Booker_ prefix, while the language key drops it and passes the English text
                ' as the default.
                If UserGetLabelDsc("Booker_BusinessType", S) = False Then
                    S = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
                End If
                Return S
            End Get
        End Property
        ''' <summary>
        ''' Same visibility rule as Booker_ZendevioContactID_Visible, applied to the nullable Guid.
        ''' </summary>
        Public ReadOnly Property Booker_BusinessType_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_BusinessType")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        If ViewMode = 0 Then
                            ' Is Nothing on a Guid? tests for no value. An all-zero Guid is still
                            ' a value and shows.
                            Return If(Booker_BusinessType Is Nothing, False, True)
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblContact", "Longitude")>
        Public ReadOnly Property Booker_Longitude As Single
            Get
                ' Design-time sample value only. At run time the contact's value is returned.
                If Bootstrapper.IsDesignMode Then Return 1

                Return Booker_ContactLK?.Longitude
            End Get
        End Property
        Public ReadOnly Property Booker_Longitude_Formatted As String
            Get
                Dim S As String = ""
                ' String interpolation formats with the current culture, so a value of 12.5 prints
                ' as "12.5" or "12,5" depending on it. The date fields below use CurrentUICulture
                ' instead, so the two can follow different settings.
                If UserGetFormattedValue("Booker_Longitude", S) = False Then S = $"{Booker_Longitude}"
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_Longitude_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_Longitude", S) = False Then
                    ' The language key and the default text are the same word, so an untranslated
                    ' label still reads "Longitude".
                    S = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_Longitude_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_Longitude")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        If ViewMode = 0 Then
                            ' Booker_Longitude is a Single, so = Nothing compares it with 0. In
                            ' view mode 0, a longitude of exactly 0 hides the field just as a
                            ' missing value would.
                            Return If(Booker_Longitude = Nothing, False, True)
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblContact", "Latitude")>
        Public ReadOnly Property Booker_Latitude As Single
            Get
                If Bootstrapper.IsDesignMode Then Return 1

                Return Booker_ContactLK?.Latitude
            End Get
        End Property
        Public ReadOnly Property Booker_Latitude_Formatted As String
            Get
                Dim S As String = ""
                ' Same culture-dependent fallback as Booker_Longitude_Formatted. An override from
                ' UserGetFormattedValue replaces it entirely.
                If UserGetFormattedValue("Booker_Latitude", S) = False Then S = $"{Booker_Latitude}"
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_Latitude_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_Latitude", S) = False Then
                    S = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_Latitude_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_Latitude")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        If ViewMode = 0 Then
                            ' As with longitude, = Nothing on a Single means = 0, so a latitude of
                            ' exactly 0 is hidden in view mode 0.
                            Return If(Booker_Latitude = Nothing, False, True)
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblContact", "BlockAllCommunication")>
        Public ReadOnly Property Booker_BlockAllCommunication As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.BlockAllCommunication
            End Get
        End Property
        Public ReadOnly Property Booker_BlockAllCommunication_Label As String
            Get
                Dim S As String = ""
                ' The override key is "Booker_BlockAllCommunication", and the fallback language
                ' key is "BlockAllCommunication".
                If UserGetLabelDsc("Booker_BlockAllCommunication", S) = False Then
                    S = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
                End If
                Return S
            End Get
        End Property
        ''' <summary>
        ''' Unlike the value-based fields, this flag ignores the stored value when deciding
        ''' visibility.
        ''' </summary>
        Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        If ViewMode = 0 Then
                            ' Both branches return True, so under DetermineValue this flag is
                            ' shown in every view mode, whether it is True or False. Only an
                            ' explicit HideAlways or an unlisted result hides it.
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
        ''' MaxLength 4000 is handed to the editor attribute. This getter returns the stored text as
        ''' it is and never truncates.
        ''' </summary>
        <VSEditor("tblContact", "Tags", MaxLength:=4000)>
        Public ReadOnly Property Booker_Tags As String
            Get
                If Bootstrapper.IsDesignMode Then Return "(Tags Value)"

                ' A missing contact gives Nothing here, not "". The visibility rule treats both
                ' the same, but other callers may not.
                Return Booker_ContactLK?.Tags
            End Get
        End Property
        Public ReadOnly Property Booker_Tags_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_Tags", S) = False Then
                    S = XperiosLanguage.GetLanguageString("Tags", "Tags")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_Tags_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_Tags")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        If ViewMode = 0 Then
                            ' VB string equality treats Nothing and "" as equal. A missing
                            ' contact, a null Tags value and an empty one all hide the field in
                            ' view mode 0, while tags made only of spaces still show.
                            Return If(Booker_Tags = "", False, True)
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblContact", "Archive")>
        Public ReadOnly Property Booker_Archive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.Archive
            End Get
        End Property
        Public ReadOnly Property Booker_Archive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_Archive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("Archive", "Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_Archive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_Archive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        ' Both arms return True, so naming ViewModeEnum.ViewMode changes nothing.
                        ' Under DetermineValue the flag always shows. The other archive flags
                        ' below follow the same shape.
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblContact", "ArchivedDate")>
        Public ReadOnly Property Booker_ArchivedDate As Date?
            Get
                ' Design-time placeholder. The string is converted implicitly to Date? on return,
                ' because the property type is Date?.
                If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

                Return Booker_ContactLK?.ArchivedDate
            End Get
        End Property
        Public ReadOnly Property Booker_ArchivedDate_Formatted As String
            Get
                ' UserGetFormattedValue can supply the whole text. The culture format applies only
                ' when it returns False.
                Dim S As String = ""
                If UserGetFormattedValue("Booker_ArchivedDate", S) = False Then
                    ' The month abbreviation follows CurrentUICulture, the display language, not
                    ' CurrentCulture. Day and year come out as two digits each and the month as
                    ' its abbreviated name, joined by hyphens. A null date leaves S as "", never
                    ' "Nothing".
                    If Booker_ArchivedDate IsNot Nothing Then S = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ArchivedDate)
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_ArchivedDate_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_ArchivedDate", S) = False Then
                    S = XperiosLanguage.GetLanguageString("ArchivedDate", "Archived Date")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_ArchivedDate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_ArchivedDate")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        If ViewMode = 0 Then
                            ' A null ArchivedDate hides the field in view mode 0 and leaves
                            ' Booker_ArchivedDate_Formatted empty, so the label and the text
                            ' disappear together.
                            Return If(Booker_ArchivedDate Is Nothing, False, True)
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblContact", "AnonymisedDate")>
        Public ReadOnly Property Booker_AnonymisedDate As Date?
            Get
                If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

                Return Booker_ContactLK?.AnonymisedDate
            End Get
        End Property
        Public ReadOnly Property Booker_AnonymisedDate_Formatted As String
            Get
                ' The override from UserGetFormattedValue wins. Otherwise a null date formats as
                ' "".
                Dim S As String = ""
                If UserGetFormattedValue("Booker_AnonymisedDate", S) = False Then
                    ' Same rule as Booker_ArchivedDate_Formatted: a null date gives "", otherwise
                    ' dd-MMM-yy in the UI culture.
                    If Booker_AnonymisedDate IsNot Nothing Then S = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_AnonymisedDate)
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_AnonymisedDate_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_AnonymisedDate", S) = False Then
                    S = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_AnonymisedDate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_AnonymisedDate")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        If ViewMode = 0 Then
                            ' As with ArchivedDate, a null AnonymisedDate hides the field in view
                            ' mode 0. Other modes show it with an empty formatted value.
                            Return If(Booker_AnonymisedDate Is Nothing, False, True)
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "UserArchive")>
        Public ReadOnly Property Booker_UserArchive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.UserArchive
            End Get
        End Property
        Public ReadOnly Property Booker_UserArchive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_UserArchive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_UserArchive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_UserArchive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        ' Same always-shown rule as Booker_Archive_Visible. Only the user override
                        ' can hide this flag.
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "DebtorArchive")>
        Public ReadOnly Property Booker_DebtorArchive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.DebtorArchive
            End Get
        End Property
        Public ReadOnly Property Booker_DebtorArchive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_DebtorArchive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_DebtorArchive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_DebtorArchive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "SchoolArchive")>
        Public ReadOnly Property Booker_SchoolArchive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.SchoolArchive
            End Get
        End Property
        Public ReadOnly Property Booker_SchoolArchive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_SchoolArchive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_SchoolArchive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_SchoolArchive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "CentreArchive")>
        Public ReadOnly Property Booker_CentreArchive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.CentreArchive
            End Get
        End Property
        Public ReadOnly Property Booker_CentreArchive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_CentreArchive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_CentreArchive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_CentreArchive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "TeacherArchive")>
        Public ReadOnly Property Booker_TeacherArchive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.TeacherArchive
            End Get
        End Property
        Public ReadOnly Property Booker_TeacherArchive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_TeacherArchive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_TeacherArchive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_TeacherArchive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "BookerArchive")>
        Public ReadOnly Property Booker_BookerArchive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.BookerArchive
            End Get
        End Property
        Public ReadOnly Property Booker_BookerArchive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_BookerArchive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_BookerArchive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_BookerArchive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "PupilArchive")>
        Public ReadOnly Property Booker_PupilArchive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.PupilArchive
            End Get
        End Property
        Public ReadOnly Property Booker_PupilArchive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_PupilArchive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_PupilArchive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_PupilArchive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "RepairerArchive")>
        Public ReadOnly Property Booker_RepairerArchive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.RepairerArchive
            End Get
        End Property
        Public ReadOnly Property Booker_RepairerArchive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_RepairerArchive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_RepairerArchive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_RepairerArchive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "CustomerArchive")>
        Public ReadOnly Property Booker_CustomerArchive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False

                Return Booker_ContactLK?.CustomerArchive
            End Get
        End Property
        Public ReadOnly Property Booker_CustomerArchive_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_CustomerArchive", S) = False Then
                    S = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
                End If
                Return S
            End Get
        End Property
        Public ReadOnly Property Booker_CustomerArchive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_CustomerArchive")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return True
                            Case Else : Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' MaxLength 30 goes to the editor only. Booker_AccountNo returns the stored value
        ''' unchanged.
        ''' </summary>
        <VSEditor("", "AccountNo", MaxLength:=30)>
        Public ReadOnly Property Booker_AccountNo As String
            Get
                If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"

                ' Nothing when there is no contact. Booker_AccountNo_Visible folds this together
                ' with "".
                Return Booker_ContactLK?.AccountNo
            End Get
        End Property
        Public ReadOnly Property Booker_AccountNo_Label As String
            Get
                Dim S As String = ""
                If UserGetLabelDsc("Booker_AccountNo", S) = False Then
                    S = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
                End If
                Return S
            End Get
        End Property
        ''' <summary>
        ''' In view mode 0 an account number shows only when it is non-empty. In any other mode it
        ''' always shows.
        ''' </summary>
        Public ReadOnly Property Booker_AccountNo_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Booker_AccountNo")
                    Case CheckVisibilityEnum.HideAlways : Return False
                    Case CheckVisibilityEnum.ShowAlways : Return True
                    Case CheckVisibilityEnum.DetermineValue
                        If ViewMode = 0 Then
                            ' As with Tags, both a Nothing and an empty AccountNo count as no
                            ' value here, and whitespace counts as a value.
                            Return If(Booker_AccountNo = "", False, True)
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("", "CustomerNo")>
        Public ReadOnly Property Booker_CustomerNo As Integer
            Get
                ' Design mode returns 1 before the contact is read.
                If Bootstrapper.IsDesignMode Then Return 1

                Return Booker_ContactLK?.CustomerNo
            End Get
        End Property
        Public ReadOnly Property Booker_CustomerNo_Label As String
            Get
                Dim S As String = ""
                ' Same label lookup as the other fields: a user override first, then the
                ' translated "CustomerNo" text.
                If UserGetLabelDsc("Booker_CustomerNo", S) = False Then
                    S = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
                End If
                Return S
            End Get
        End Property
End Class
