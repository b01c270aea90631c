' Exposes read-only pupil contact and profile values on an invoice line view model, each drawn
' from the PupilID_PupilLK lookup object, together with a caption and a visibility flag for each
' field. While Bootstrapper.IsDesignMode is set, each value getter returns a fixed placeholder.
' Otherwise it reads through the lookup with a null-conditional access, so a line with no pupil
' loaded yields Nothing for text and Guid fields and False for flags. Each caption property first
' asks UserGetLabelDsc for a user-defined caption and only then falls back to XperiosLanguage with
' a built-in English default. Each visibility property lets a per-user result from
' UserCodeCheckVisibility decide first. Under default visibility, text and Guid fields are hidden
' in find mode when they hold no value, while flag fields stay visible.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

#Region "Pupil ID - Code & Relationship"
    ' Contact Fields
    ' County 
    Public ReadOnly Property PupilID_County_Label As String
        Get
            ' _Label starts as "" so there is always a value to pass in and return; on a
            ' user-level hit, the caption that UserGetLabelDsc leaves in it is returned unchanged.
            Dim _Label As String = ""
            ' The language lookup is keyed by the property name through NameOf, so renaming
            ' PupilID_County also changes the key looked up; "County" is passed as the default
            ' text.
            If Me.UserGetLabelDsc(NameOf(PupilID_County), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_County), "County")
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves in two tiers: an explicit Hidden or Visible from UserCodeCheckVisibility
    ''' decides outright, and only DefaultVisibility falls through to the view-mode rule below.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            ' NameOf passes the exact property name, so any per-user visibility setting must be
            ' stored under "PupilID_County" for it to match.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    ' Only FindMode has a rule; every other view mode leaves the inner Select and
                    ' reaches Return True.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            ' In VB a Nothing string compares equal to "", so a county that is
                            ' unset or blank hides the field in find mode; for example "Kent"
                            ' returns True and Nothing returns False.
                            If PupilID_County = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three handled
            ' cases, which makes the field hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute records the source table, the column and a MaxLength of 10; the getter itself
    ''' does not trim or check the length.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode() As String
        Get
            ' In design mode a literal placeholder is returned so a layout can be shown without a
            ' loaded pupil; nothing is read from PupilID_PupilLK on that path.
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                ' The ?. operator returns Nothing instead of throwing when PupilID_PupilLK is
                ' Nothing, so callers must allow a Nothing post code.
                Return PupilID_PupilLK?.PostCode
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim _Label As String = ""
            ' Uses the same two-step caption lookup as the county caption, with "Post Code" as the
            ' fallback text.
            If Me.UserGetLabelDsc(NameOf(PupilID_PostCode), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_PostCode), "Post Code")
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' The find-mode test below calls PupilID_PostCode itself, so in design mode it sees the
    ''' placeholder text and the field stays visible.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            ' Because Nothing = "" is True in VB, both a blank post code and a
                            ' missing pupil lookup return False here, while a post code such as
                            ' "AB1 2CD" returns True.
                            If PupilID_PostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 3 is attribute metadata only; the getter returns whatever length the lookup holds.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            Else
                ' Returns Nothing when no pupil lookup is attached; there is no fallback to a
                ' default country.
                Return PupilID_PupilLK?.CountryCode
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_CountryCode), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_CountryCode), "Country Code")
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rule as the post code flag: in find mode, a country code of "GB" shows the
    ''' field and an unset one hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_CountryCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            If PupilID_CountryCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Declared with a MaxLength of 100 against the contact table; the value itself is passed
    ''' through untouched.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' No formatting or validation is applied to the email on read; the result is
                ' whatever the lookup holds, or Nothing.
                Return PupilID_PupilLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_Email), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_Email), "Email")
            Return _Label
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            ' A missing email hides the field only in find mode; in any other view
                            ' mode the field shows even when empty.
                            If PupilID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Mobile and landline numbers carry a MaxLength of 20 in their attributes; like the other text
    ''' fields, the getters apply no length rule.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return PupilID_PupilLK?.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_Mobile1), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_Mobile1), "Mobile 1")
            Return _Label
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            ' In find mode an empty or Nothing mobile number hides the field, so
                            ' only populated contact numbers appear there.
                            If PupilID_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return PupilID_PupilLK?.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_LandLine1), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_LandLine1), "Land Line 1")
            Return _Label
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            If PupilID_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Unlike the text fields, this value is a nullable Guid, and its attribute carries no
    ''' MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid parsed from a fixed literal rather than Nothing, so
                ' the visibility check below treats the value as present.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ?. on a Guid? member yields Nothing when the lookup is absent, so the result
                ' stays nullable instead of becoming a concrete Guid.
                Return PupilID_PupilLK?.ZendevioContactID
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ZendevioContactID), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_ZendevioContactID), "Zendevio Contact ID")
            Return _Label
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            ' A Guid? cannot be compared with "", so absence is tested with Is
                            ' Nothing; the effect matches the text fields, and no value in find
                            ' mode means hidden.
                            If PupilID_ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag fields expose a plain Boolean, so the nullable result of the lookup access has to be
    ''' collapsed to a definite value.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(x, False) turns the Nothing produced by a missing lookup into False, so a
                ' line without a pupil reads the same as a pupil whose flag is cleared.
                Return If(PupilID_PupilLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_BlockAllCommunication), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_BlockAllCommunication), "Block All Communication")
            Return _Label
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    ' Both the FindMode and Case Else branches are empty, so every view mode falls
                    ' out to Return True; a Boolean has no empty state for the text fields' rule
                    ' to test.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per its attribute this value comes from the pupil table, but it is read through the same
    ''' PupilID_PupilLK lookup as the contact fields above.
    ''' </summary>
    <VSEditor("tblPupil", "Archive") >
    Public ReadOnly Property PupilID_Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A line whose pupil lookup is missing reports Archive as False, which cannot be
                ' told apart from a pupil whose Archive flag is False.
                Return If(PupilID_PupilLK?.Archive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Label() As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_Archive), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_Archive), "Archive")
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Shown under default visibility in every view mode, including find mode, so only a user-level
    ''' Hidden result can suppress it.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence") >
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Nothing from a missing lookup becomes False, so correspondence inclusion reads
                ' as off when no pupil is attached.
                Return If(PupilID_PupilLK?.Contact2IncludeInCorrespondence, False)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label() As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_Contact2IncludeInCorrespondence), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_Contact2IncludeInCorrespondence), "Contact 2Include In Correspondence")
            Return _Label
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2IncludeInCorrespondence))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "MatureStudent") >
    Public ReadOnly Property PupilID_MatureStudent() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Returns False both for a pupil with the flag cleared and when the lookup is
                ' absent; True only when the lookup exists and its flag is set.
                Return If(PupilID_PupilLK?.MatureStudent, False)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Label() As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_MatureStudent), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_MatureStudent), "Mature Student")
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Only an explicit Hidden from UserCodeCheckVisibility hides this flag, and DefaultVisibility
    ''' always shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_MatureStudent))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Pronouns, GenderSelfIdentify and EthnicitySelfIdentify are free-text pupil columns with a
    ''' MaxLength of 30 in their attributes, read without change.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Pronouns Value)"
            Else
                ' Gives Nothing when no pupil lookup is attached, which the visibility check below
                ' treats the same as an empty string.
                Return PupilID_PupilLK?.Pronouns
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_Pronouns), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_Pronouns), "Pronouns")
            Return _Label
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Pronouns))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            ' For example, a pupil with no pronouns recorded has this field hidden
                            ' in find mode, but it is shown, blank, in other modes.
                            If PupilID_Pronouns = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GenderSelfIdentify Value)"
            Else
                Return PupilID_PupilLK?.GenderSelfIdentify
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_GenderSelfIdentify), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_GenderSelfIdentify), "Gender Self Identify")
            Return _Label
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_GenderSelfIdentify))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            ' The same find-mode rule applies: Nothing and "" both hide the field,
                            ' and any non-empty text shows it.
                            If PupilID_GenderSelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EthnicitySelfIdentify Value)"
            Else
                Return PupilID_PupilLK?.EthnicitySelfIdentify
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_EthnicitySelfIdentify), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_EthnicitySelfIdentify), "Ethnicity Self Identify")
            Return _Label
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_EthnicitySelfIdentify))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                            ' A user-level Visible result still shows this field in find mode even
                            ' when the value is empty, because that tier is checked before this
                            ' test.
                            If PupilID_EthnicitySelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' FSM is read like the other pupil flags, and under default visibility it is shown regardless
    ''' of view mode.
    ''' </summary>
    <VSEditor("tblPupil", "FSM") >
    Public ReadOnly Property PupilID_FSM() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If the pupil lookup is missing, the result is False rather than Nothing,
                ' matching the other Boolean flags.
                Return If(PupilID_PupilLK?.FSM, False)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Label() As String
        Get
            Dim _Label As String = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_FSM), _Label) = False Then _Label = XperiosLanguage.GetLanguageString(NameOf(PupilID_FSM), "FSM")
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Find mode does not hide this flag; a False value here may mean either a cleared flag or no
    ''' pupil lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_FSM))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.FindMode
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property




#End Region

End Class
