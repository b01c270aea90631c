' Exposes read-only fields taken from the object in PupilID_PupilLK, grouped for each field as a
' value, a display label and a visibility flag. Each value getter returns a fixed placeholder
' while Bootstrapper.IsDesignMode is true. Otherwise it reads the matching member through ?., so a
' missing lookup yields Nothing for text and Guid fields and False for flags. Label getters ask
' UserGetLabelDsc for an override first and fall back to XperiosLanguage.GetLanguageString.
' Visibility getters let UserCodeCheckVisibility decide first and apply ViewMode rules only on
' DefaultRules; for text and Guid fields, Details then re-reads the value getter.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models.EnumerationModel
Imports Tortenix.Core


Partial Public Class EventDelegateViewModel


	''' <summary>
	''' Visibility is decided in two stages. The result of UserCodeCheckVisibility settles the
	''' answer outright unless it is DefaultRules, and only in that case is ViewMode consulted. The
	''' user-code hook can therefore override the emptiness rule in both directions.
	''' </summary>
	Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            ' The key passed is the property name without its _Visible suffix, and every field
            ' here follows that pattern. Renaming a property without changing its key string would
            ' change which entry the user-code check looks up.
            Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine2")
                ' NoApplyDefault hides the field and skips the ViewMode rules entirely, so the
                ' value is never read on this path.
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                ' Force shows the field even in Details when its value is Nothing or "", because
                ' the emptiness test below is never reached.
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' In Details, AddressLine2 is hidden when it is Nothing or "", the
                            ' same as AddressLine1.
                            Return If(PupilID_AddressLine2 = "", False, True)

                        ' Every ViewMode other than Details shows the field whatever its value, so
                        ' an empty value is still displayed outside Details.
                        Case Else
                            Return True
                    End Select
                ' Any other result, including a numeric value outside the three named cases, hides
                ' the field, so an unexpected result leads to hiding rather than showing.
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' Town follows the same lookup and design-mode rules as the address lines.
	''' </summary>
	<VSEditor("tblContact", "Town", MaxLength:=50)> Public ReadOnly Property PupilID_Town As String
        Get
            ' IsDesignMode is tested first, so a designer never touches PupilID_PupilLK. The
            ' non-empty placeholder also keeps the field visible in Details while designing.
            ' Outside design mode, ?. returns Nothing instead of throwing when the lookup is
            ' Nothing.
            If Bootstrapper.IsDesignMode Then Return "(Town Value)" _
                                                Else Return PupilID_PupilLK?.Town
        End Get
    End Property
	''' <summary>
	''' Asks UserGetLabelDsc for an override under the property's key. Only when that call returns
	''' False does it fall back to XperiosLanguage.GetLanguageString, passing the column name and a
	''' readable text.
	''' </summary>
	Public ReadOnly Property PupilID_Town_Label As String
        Get
            ' _result starts as "". If UserGetLabelDsc returns True without writing to it, the
            ' label comes back as "" rather than Nothing.
            Dim _result As String = ""
            ' A True return wins even when the override text is "", so the language fallback is
            ' used only when the call reports False.
            If UserGetLabelDsc("PupilID_Town", _result) = False Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            Else
                Return _result
            End If
        End Get
    End Property
	''' <summary>
	''' Uses the same two-stage rule as the address lines. In Details the value getter runs again on
	''' each evaluation, so the result follows whatever PupilID_PupilLK holds at that moment.
	''' </summary>
	Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Town")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' In VB, = on strings treats Nothing as equal to "", so a missing
                            ' lookup and a stored empty town both hide the field. Example: Town
                            ' "Bath" gives True, while Nothing or "" gives False.
                            Return If(PupilID_Town = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' County follows the same rules, with its attribute limit also at 50.
	''' </summary>
	<VSEditor("tblContact", "County", MaxLength:=50)> Public ReadOnly Property PupilID_County As String
        Get
            ' When PupilID_PupilLK is Nothing, ?.County returns Nothing rather than raising, and
            ' the Details rule below then treats it as empty.
            If Bootstrapper.IsDesignMode Then Return "(County Value)" _
                                                Else Return PupilID_PupilLK?.County
        End Get
    End Property
	Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_County", _result) = False Then
                ' The key and the fallback text are identical here, so without a translation the
                ' label reads "County".
                Return XperiosLanguage.GetLanguageString("County", "County")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_County")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' A county made only of spaces is not equal to "", so it still shows
                            ' in Details. Only Nothing or a zero-length string hides it.
                            Return If(PupilID_County = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' PostCode carries a shorter limit of 10 on its attribute.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)> Public ReadOnly Property PupilID_PostCode As String
        Get
            ' Returns Nothing, not "", when the lookup is missing, so reading Length directly on
            ' this value would throw in that case.
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)" _
                                                Else Return PupilID_PupilLK?.PostCode
        End Get
    End Property
	Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_PostCode", _result) = False Then
                ' The key "PostCode" and the fallback text "Post Code" differ here. Only the key
                ' is used for the lookup; the spaced form is passed alongside it.
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_PostCode")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' Visibility tests only emptiness. The MaxLength of 10 on the
                            ' attribute plays no part in whether the field is shown.
                            Return If(PupilID_PostCode = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' CountryCode is limited to 3 characters by its attribute. In Details it is hidden when empty,
	''' like the other text fields.
	''' </summary>
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)> Public ReadOnly Property PupilID_CountryCode As String
        Get
            ' In design mode the fixed placeholder is returned without regard to the attribute's
            ' MaxLength. Outside design mode the stored code is passed through unchanged.
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)" _
                                                Else Return PupilID_PupilLK?.CountryCode
        End Get
    End Property
	Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_CountryCode", _result) = False Then
                ' The fallback text "Country Code" is the spaced form of the key passed with it.
                Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_CountryCode")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' Example: DefaultRules in Details with CountryCode "" gives False,
                            ' while in any other ViewMode the same "" gives True.
                            Return If(PupilID_CountryCode = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' Email has the widest text limit here, at 100.
	''' </summary>
	<VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property PupilID_Email As String
        Get
            ' Outside design mode the text comes straight from the lookup without trimming or
            ' checking, so whatever is stored is what the view receives.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)" _
                                                Else Return PupilID_PupilLK?.Email
        End Get
    End Property
	Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_Email", _result) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Email")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' Only emptiness is tested here. The stored text is shown in Details
                            ' as long as it is not Nothing or "".
                            Return If(PupilID_Email = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' Mobile1 and LandLine1 both carry a limit of 20.
	''' </summary>
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property PupilID_Mobile1 As String
        Get
            ' A missing lookup gives Nothing, which the Details rule hides just as it hides a
            ' stored "".
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)" _
                                                Else Return PupilID_PupilLK?.Mobile1
        End Get
    End Property
	Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_Mobile1", _result) = False Then
                ' The fallback text "Mobile 1" separates the digit from the column name used as
                ' the key.
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Mobile1")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' Example: Mobile1 "0" is non-empty and shows in Details. Only Nothing
                            ' or "" hides it.
                            Return If(PupilID_Mobile1 = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)> Public ReadOnly Property PupilID_LandLine1 As String
        Get
            ' LandLine1 follows the same placeholder and lookup path as Mobile1, with the same
            ' 20-character attribute limit.
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)" _
                                                Else Return PupilID_PupilLK?.LandLine1
        End Get
    End Property
	Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_LandLine1", _result) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_LandLine1")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' The emptiness test here reads PupilID_LandLine1 itself, so in design
                            ' mode the placeholder counts as present and the field shows.
                            Return If(PupilID_LandLine1 = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' This Guid? is Nothing when the lookup or its value is missing. Design mode returns a
	''' non-Nothing Guid, so the field counts as present while designing.
	''' </summary>
	<VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000") _
                                                Else Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property
	Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_ZendevioContactID", _result) = False Then
                ' The fallback text splits the column name into words, and the column name itself
                ' is the language key.
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            ' Unlike the text fields, this field's Details rule below tests for Nothing, so a Guid
            ' that is present is shown whatever its value.
            Select Case Me.UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' A nullable Guid has no empty-string form, so Details tests for
                            ' Nothing instead of "".
                            Return If(PupilID_ZendevioContactID Is Nothing, False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' If(..., False) turns a missing lookup into False. A pupil that is not loaded therefore reads
	''' the same as one whose flag is stored as False.
	''' </summary>
	<VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' ?. lifts the Boolean member to a nullable Boolean, and the two-argument If returns
            ' False only when that is Nothing. A stored True therefore stays True.
            If Bootstrapper.IsDesignMode Then Return False _
                                                Else Return If(PupilID_PupilLK?.BlockAllCommunication, False)
        End Get
    End Property
	Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", _result) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            ' Under DefaultRules the ViewMode select has only Case Else. The flag therefore shows
            ' in every mode, Details included, whether it is True or False, because a Boolean has
            ' no empty state to hide on.
            Select Case Me.UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                ' NoApplyDefault hides the flag even when it is True, because the flag's value is
                ' never read in this getter.
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' Archive is read from tblPupil. Like the other flags, a missing lookup reads as False.
	''' </summary>
	<VSEditor("tblPupil", "Archive")> Public ReadOnly Property PupilID_Archive As Boolean
        Get
            ' Design mode returns False, the same result as a missing lookup, so the designer
            ' shows the unset state.
            If Bootstrapper.IsDesignMode Then Return False _
                                                Else Return If(PupilID_PupilLK?.Archive, False)
        End Get
    End Property
	Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_Archive", _result) = False Then
                ' Key and fallback text are the same single word, so without a translation the
                ' label reads "Archive".
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            ' Archive is never hidden by the default rules, so only the user-code result can
            ' remove it.
            Select Case Me.UserCodeCheckVisibility("PupilID_Archive")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' This flag also collapses a missing lookup to False.
	''' </summary>
	<VSEditor("tblPupil", "Contact2IncludeInCorrespondence")> Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            ' Returns False both in design mode and when PupilID_PupilLK is Nothing. Only a loaded
            ' pupil with the stored flag set gives True.
            If Bootstrapper.IsDesignMode Then Return False _
                                                Else Return If(PupilID_PupilLK?.Contact2IncludeInCorrespondence, False)
        End Get
    End Property
	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", _result) = False Then
                Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2Include In Correspondence")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            ' This flag is always shown under the default rules, with no Details test.
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' MatureStudent reads as False when the lookup is missing.
	''' </summary>
	<VSEditor("tblPupil", "MatureStudent")> Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            ' The two-argument If takes the value from the lookup when there is one and returns
            ' False otherwise.
            If Bootstrapper.IsDesignMode Then Return False _
                                                Else Return If(PupilID_PupilLK?.MatureStudent, False)
        End Get
    End Property
	Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_MatureStudent", _result) = False Then
                ' The fallback text "Mature Student" is the key split into two words.
                Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            ' MatureStudent is always shown under the default rules, including Details.
            Select Case Me.UserCodeCheckVisibility("PupilID_MatureStudent")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' Pronouns, GenderSelfIdentify and EthnicitySelfIdentify are free text limited to 30
	''' characters on their attributes. Like the address fields, they are hidden in Details when
	''' Nothing or "".
	''' </summary>
	<VSEditor("tblPupil", "Pronouns", MaxLength:=30)> Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' In design mode the placeholder is returned, so the Details rule below sees a
            ' non-empty value and shows the field.
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)" _
                                                Else Return PupilID_PupilLK?.Pronouns
        End Get
    End Property
	Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim _result As String = ""
            ' Uses the same override-then-language pattern as the other fields, keyed by
            ' "PupilID_Pronouns".
            If UserGetLabelDsc("PupilID_Pronouns", _result) = False Then
                Return XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Pronouns")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' A blank pronoun value is hidden in Details only. Edit and other
                            ' modes still show the empty field.
                            Return If(PupilID_Pronouns = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' This uses the same 30-character limit and the same Nothing-on-missing-lookup rule as
	''' Pronouns.
	''' </summary>
	<VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)> Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            ' A missing lookup returns Nothing, which the Details test treats the same as "".
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)" _
                                                Else Return PupilID_PupilLK?.GenderSelfIdentify
        End Get
    End Property
	Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_GenderSelfIdentify", _result) = False Then
                Return XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' Example: DefaultRules in Details with GenderSelfIdentify "" gives
                            ' False. In any other ViewMode the same "" gives True, and the field
                            ' appears blank.
                            Return If(PupilID_GenderSelfIdentify = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' This uses the same 30-character limit and lookup rule as the other self-identify field.
	''' </summary>
	<VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)> Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            ' The value is read again from PupilID_PupilLK on every call and is not stored in this
            ' class.
            If Bootstrapper.IsDesignMode Then Return "(EthnicitySelfIdentify Value)" _
                                                Else Return PupilID_PupilLK?.EthnicitySelfIdentify
        End Get
    End Property
	Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", _result) = False Then
                Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' Trailing spaces are not trimmed before the comparison, so a value of
                            ' " " counts as present and shows in Details.
                            Return If(PupilID_EthnicitySelfIdentify = "", False, True)

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' FSM reads as False when the lookup is missing.
	''' </summary>
	<VSEditor("tblPupil", "FSM")> Public ReadOnly Property PupilID_FSM As Boolean
        Get
            ' Design mode gives False rather than a placeholder, because a Boolean has no text
            ' placeholder to carry.
            If Bootstrapper.IsDesignMode Then Return False _
                                                Else Return If(PupilID_PupilLK?.FSM, False)
        End Get
    End Property
	Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim _result As String = ""
            ' A True return hands back the override held in _result, and the language lookup is
            ' skipped.
            If UserGetLabelDsc("PupilID_FSM", _result) = False Then
                ' The fallback label is the bare column name, used as it stands.
                Return XperiosLanguage.GetLanguageString("FSM", "FSM")
            Else
                Return _result
            End If
        End Get
    End Property
	Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            ' FSM is always shown under the default rules, so False values also appear in Details.
            Select Case Me.UserCodeCheckVisibility("PupilID_FSM")
                Case CheckVisibilityEnum.NoApplyDefault
                    Return False
                Case CheckVisibilityEnum.Force
                    Return True
                Case CheckVisibilityEnum.DefaultRules
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
	''' <summary>
	''' As with the other flags, a missing lookup or design mode gives False.
	''' </summary>
	<VSEditor("tblPupil", "PupilPremium")> Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            ' Returns False in design mode. Outside it, the stored flag is returned when the
            ' lookup is present and False when it is not.
            If Bootstrapper.IsDesignMode Then Return False _
                                                Else Return If(PupilID_PupilLK?.PupilPremium, False)
        End Get
    End Property
End Class
