' Exposes read-only display properties for one pupil record reached through PupilID_PupilLK. Most
' fields come as a group: the value, a caption, and a visibility flag, with DOB also getting a
' formatted string. Each value getter returns a fixed value when bootstrapper.IsDesignMode is set.
' Otherwise it reads the matching member of the lookup record, or the type's empty value when
' there is no record. Captions, visibility and formatting first ask a user hook keyed by the
' property-name string, and use the built-in default only when the hook declines. In Insert mode
' many visibility flags call their value getter, so each read of those flags resolves the lookup
' again.
Imports Tortenix.Xperios.Core

Partial Public Class PurchaseViewModel



    ''' <summary>
    ''' The visibility hook decides first, and Hide and Show are final. Only Notspecified falls
    ''' through to the mode rule. In Insert mode, a question date with no value hides the field;
    ''' every other mode shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If PupilID_ContactShareInfoQuestionDate.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            ' This line is reached only when the hook returns a member other than Hide, Show or
            ' Notspecified, so any other result hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read-only Boolean taken straight from the lookup record. The attribute records the tblPupil
    ''' table and Contact1ShareInfoAllowed column. Design mode returns False before the lookup is
    ''' touched, so a designer never needs a loaded record.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim m = Me.PupilID_PupilLK
            ' In a Boolean getter, Return Nothing converts to False. A missing lookup record
            ' therefore reads the same as an unset flag.
            If (m Is Nothing) Then Return Nothing

            Return m.Contact1ShareInfoAllowed

        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is asked first with the full PupilID_-prefixed key. When it returns False,
    ''' the language table is queried with the bare column key, and the English text is the default.
    ''' Because l starts empty, a hook that returns True without supplying text produces an empty
    ''' caption.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", l) = False Then
                l = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' This Boolean flag has no Insert rule. Unless the hook says Hide, the field shows in every
    ''' view mode, whether its value is True or False.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Select on ViewMode has only Case Else, so the mode is evaluated but
                    ' never changes the outcome for this field.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            ' This line is reached only for hook results outside the three handled members, which
            ' hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Contact1ShareInfoAllowed, reading the Contact2ShareInfoAllowed column of
    ''' tblPupil. It returns False in design mode and when no lookup record exists.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim m = Me.PupilID_PupilLK
            ' Nothing becomes False here, so a missing record cannot be told apart from a stored
            ' False.
            If (m Is Nothing) Then Return Nothing

            Return m.Contact2ShareInfoAllowed

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback keys on Contact2ShareInfoAllowed without the PupilID_ prefix, while the
    ''' hook receives the prefixed name.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", l) = False Then
                l = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean flags, this is shown in every mode unless the hook hides it. No value
    ''' check applies.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute caps NationalityCode at 3 characters. Design mode returns a non-empty literal
    ''' text, so Insert-mode visibility in a designer sees a value and shows the field.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(NationalityCode Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' For a String result, Return Nothing yields a null reference, not an empty string.
            ' Callers that compare with = "" still treat it as empty.
            If (m Is Nothing) Then Return Nothing

            Return m.NationalityCode

        End Get
    End Property

    ''' <summary>
    ''' Caption lookup uses the NationalityCode key with Nationality Code as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_NationalityCode", l) = False Then
                l = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Resolution order is the hook first, then the view mode. In Insert mode the field's own value
    ''' is read, which resolves PupilID_PupilLK each time this flag is evaluated.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            ' The Visual Basic = operator on strings treats Nothing and "" as
                            ' equal. The field therefore hides in Insert mode both when there is
                            ' no lookup record and when the stored code is blank. For example, a
                            ' record with no lookup gives Nothing and the field is hidden, while a
                            ' code of three letters shows it.
                            If PupilID_NationalityCode = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read from the lookup's EthnicGroup member. Design mode returns a fixed parsed
    ''' Guid, which has a value, so Insert visibility shows the field in a designer.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            If bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim m = Me.PupilID_PupilLK
            ' Return Nothing in a Guid? getter gives a Guid? with no value rather than a Guid. The
            ' HasValue test in the visibility flag depends on this.
            If (m Is Nothing) Then Return Nothing

            Return m.EthnicGroup

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback uses the EthnicGroup key and the Ethnic Group default.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", l) = False Then
                l = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Only Notspecified reaches the mode rule. Insert hides the field when no group is set; other
    ''' modes always show it.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            ' HasValue is False both when the lookup record is missing and when
                            ' the record holds no group, so both cases hide the field on insert.
                            If PupilID_EthnicGroup.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DOB is exposed as a nullable Date. Design mode returns a date built by CDate from
    ''' day-month-year text, which gives the designer a concrete value to format.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            Dim m = Me.PupilID_PupilLK
            ' With no lookup record the result is a Date? without a value, so
            ' PupilID_DOB_Formatted yields an empty string and Insert visibility hides the field.
            If (m Is Nothing) Then Return Nothing

            Return m.DOB

        End Get
    End Property

    ''' <summary>
    ''' The text comes from UserGetFormattedValue when that hook returns True. Otherwise a present
    ''' date is formatted as two-digit day, abbreviated month name and two-digit year. For example,
    ''' 7 March 2001 gives 07-Mar-01 when the UI culture is English. An absent date leaves the empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim l As String = ""
            If UserGetFormattedValue("PupilID_DOB", l) = False Then
                ' This reads PupilID_DOB, and the next line reads it again, so the lookup is
                ' resolved twice per call when the hook declines.
                If Me.PupilID_DOB.HasValue = True Then
                    ' The Date? is passed as an Object. A nullable with a value boxes to its
                    ' underlying Date, so the dd-MMM-yy pattern applies. Month names follow
                    ' CurrentUICulture, not CurrentCulture.
                    l = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
                End If
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The caption key and default text are both DOB, so the default caption is the abbreviation
    ''' itself.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_DOB", l) = False Then
                l = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' This follows the same order as the other nullable fields: hook verdict first, then Insert
    ''' hides a missing date and every other mode shows the field.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            ' A missing lookup record and an unset date both fail HasValue, so
                            ' either one hides DOB on insert.
                            If PupilID_DOB.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gender is a nullable Guid taken from the lookup record. In design mode the fixed parsed Guid
    ''' has a value, so the field stays visible in the designer in every mode.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            If bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim m = Me.PupilID_PupilLK
            ' Return Nothing produces an empty Guid?. The HasValue check below relies on this.
            If (m Is Nothing) Then Return Nothing

            Return m.Gender

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback uses the Gender key, with the same word as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Gender", l) = False Then
                l = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Visibility order is the hook first, then the view mode. Only Insert can hide the field for
    ''' lack of a value.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            ' With no lookup record, or no gender stored, the field hides on
                            ' insert.
                            If PupilID_Gender.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact with a 30-character limit, yet the value is read from the
    ''' same PupilID_PupilLK record as the tblPupil fields. Changing where the record comes from
    ''' affects both groups.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' When the record is missing, the name is Nothing. The Insert visibility check treats
            ' that the same as a blank name.
            If (m Is Nothing) Then Return Nothing

            Return m.FirstName

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback key is FirstName, with First Name as the default.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_FirstName", l) = False Then
                l = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' This is a string field, so the Insert test is a string comparison, not HasValue.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            ' A first name of Nothing or "" hides the field on insert. Any
                            ' non-empty name, even a single space, shows it.
                            If PupilID_FirstName = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AddressLine1 comes from the lookup record with a 50-character limit in the attribute. Design
    ''' mode returns a fixed non-empty text.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(AddressLine1 Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' A missing record gives Nothing, which the Insert check below counts as empty.
            If (m Is Nothing) Then Return Nothing

            Return m.AddressLine1

        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_AddressLine1", l) = False Then
                l = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The value getter runs only when the hook returns Notspecified and the mode is Insert. Hide
    ''' and Show never read the address.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            ' Nothing and "" both compare equal to "" here, so an absent address
                            ' line hides the field on insert.
                            If PupilID_AddressLine1 = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AddressLine2 follows the AddressLine1 pattern with the same 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(AddressLine2 Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' With no lookup record, the result is Nothing.
            If (m Is Nothing) Then Return Nothing

            Return m.AddressLine2

        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_AddressLine2", l) = False Then
                l = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Insert mode hides the field when the second address line is empty or missing; other modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If PupilID_AddressLine2 = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Town is read from the lookup record, with a 50-character limit recorded in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(Town Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' A missing record yields Nothing here.
            If (m Is Nothing) Then Return Nothing

            Return m.Town

        End Get
    End Property

    ''' <summary>
    ''' The caption key and default text are both Town.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Town", l) = False Then
                l = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The hook verdict comes first. Insert hides an empty or missing town.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If PupilID_Town = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' County follows the same pattern as the other address fields, with a 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(County Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' A missing record yields Nothing, which hides the field on insert.
            If (m Is Nothing) Then Return Nothing

            Return m.County

        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_County", l) = False Then
                l = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' In Insert mode, an empty or missing county is hidden; other modes always show it when the
    ''' hook does not decide.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If PupilID_County = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PostCode is capped at 10 characters by the attribute and read from the lookup record.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(PostCode Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' With no record, the post code is Nothing.
            If (m Is Nothing) Then Return Nothing

            Return m.PostCode

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback key is PostCode, with Post Code as the default.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_PostCode", l) = False Then
                l = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule matches the other contact strings: the hook first, then Insert hides a
    ''' blank or missing value.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If PupilID_PostCode = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' CountryCode is limited to 3 characters in the attribute, like NationalityCode, but the
    ''' attribute names tblContact.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(CountryCode Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' A missing record yields Nothing.
            If (m Is Nothing) Then Return Nothing

            Return m.CountryCode

        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_CountryCode", l) = False Then
                l = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Insert mode hides the country code when it is blank or missing.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If PupilID_CountryCode = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Email is read from the lookup record, with a 100-character limit in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(Email Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' A missing record yields Nothing, so the Insert check hides the field.
            If (m Is Nothing) Then Return Nothing

            Return m.Email

        End Get
    End Property

    ''' <summary>
    ''' The caption key and default text are both Email.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Email", l) = False Then
                l = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The hook verdict comes first, then Insert hides an empty or missing address.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If PupilID_Email = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 is capped at 20 characters in the attribute and read from the lookup record.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(Mobile1 Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' A missing record yields Nothing.
            If (m Is Nothing) Then Return Nothing

            Return m.Mobile1

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback key is Mobile1, with Mobile 1 as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Mobile1", l) = False Then
                l = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Insert mode hides the field when the number is blank or missing.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If PupilID_Mobile1 = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LandLine1 follows the Mobile1 pattern, with the same 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If bootstrapper.IsDesignMode = True Then
                Return "(LandLine1 Value)"
            End If

            Dim m = Me.PupilID_PupilLK
            ' A missing record yields Nothing.
            If (m Is Nothing) Then Return Nothing

            Return m.LandLine1

        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_LandLine1", l) = False Then
                l = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The hook verdict comes first, then Insert hides a blank or missing number.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If PupilID_LandLine1 = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ZendevioContactID is a nullable Guid read from the lookup record. The design-mode Guid has a
    ''' value, so it does not hide in the designer.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            If bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim m = Me.PupilID_PupilLK
            ' A missing record returns a Guid? with no value, not an empty Guid.
            If (m Is Nothing) Then Return Nothing

            Return m.ZendevioContactID

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback key is ZendevioContactID, with Zendevio Contact ID as the default.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_ZendevioContactID", l) = False Then
                l = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' In modes other than Insert, the field shows even when no ID is stored.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            ' A contact with no ZendevioContactID stored hides the field on new
                            ' entries.
                            If PupilID_ZendevioContactID.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BlockAllCommunication is a Boolean taken from the lookup record, and is False in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            If bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim m = Me.PupilID_PupilLK
            ' Nothing converts to False, so with no record loaded the flag reads as not blocking.
            If (m Is Nothing) Then Return Nothing

            Return m.BlockAllCommunication

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback key is BlockAllCommunication, with Block All Communication as the default.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", l) = False Then
                l = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' No value check applies: unless the hook returns Hide, the flag shows in every mode.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive has only a caption and a visibility flag here. Its caption falls back to the Archive
    ''' key, with Archive as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Archive", l) = False Then
                l = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The visibility flag reads no value, so a Notspecified hook result always shows the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact2IncludeInCorrespondence is a Boolean from the lookup record, with the attribute
    ''' naming tblPupil. It is False in design mode.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            If bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim m = Me.PupilID_PupilLK
            ' A missing record reads as False, the same as a stored False.
            If (m Is Nothing) Then Return Nothing

            Return m.Contact2IncludeInCorrespondence

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback key is Contact2IncludeInCorrespondence, with Contact 2 Include In
    ''' Correspondence as the default.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", l) = False Then
                l = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' As a Boolean flag, it is shown in every mode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MatureStudent is a Boolean from the lookup record, and is False both in design mode and when
    ''' no record exists.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            If bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim m = Me.PupilID_PupilLK
            ' Nothing converts to False here.
            If (m Is Nothing) Then Return Nothing

            Return m.MatureStudent

        End Get
    End Property

    ''' <summary>
    ''' Caption fallback key is MatureStudent, with Mature Student as the default.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_MatureStudent", l) = False Then
                l = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' There is no Insert rule, so only a Hide result from the hook, or an unrecognised result,
    ''' hides this field.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

End Class
