' Exposes read-only display properties on the task item view model for fields of the contacts
' linked to a task. A school name is read through the completed-by contact lookup, and personal
' and contact details through the assigned-to contact lookup. Each field has a value property, a
' label property and, for most fields, a visibility property. The value property returns a fixed
' placeholder in design mode and otherwise reads through a null-conditional lookup. The label and
' visibility properties first ask user code, keyed by the value property's name, then fall back to
' a language string or to a rule based on ViewMode and the field's current value.
Imports Tortenix.Xperios.Core, Tortenix.Xperios.Models

Partial Public Class TaskItemViewModel

#Region " School Properties And Methods "

    ''' <summary>
    ''' The school name comes from the completed-by contact lookup, unlike every later field, which
    ''' uses the assigned-to contact. The attribute's table argument is empty here, while all later
    ''' fields name tblContact.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property CompletedByContactID_SchoolName As String
        Get
            ' Design mode returns a fixed non-empty placeholder before any lookup is touched, so
            ' the field renders without a loaded contact. Because it is non-empty, the visibility
            ' property below also shows the field in edit mode at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            End If

            ' The null-conditional gives Nothing instead of throwing when
            ' CompletedByContactID_ContactLK is not loaded. The visibility check below relies on
            ' that Nothing comparing equal to "".
            Return CompletedByContactID_ContactLK?.SchoolName
        End Get
    End Property
    ''' <summary>
    ''' The label resolves in two steps: a user-code override keyed by the full property name wins,
    ''' and otherwise the language table supplies the text.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_SchoolName_Label As String
        Get
            ' tmp starts empty and is passed into UserGetLabelDsc, which decides by its Boolean
            ' result whether the fallback below runs.
            Dim tmp As String = ""
            ' NameOf passes the literal text "CompletedByContactID_SchoolName", so renaming the
            ' property also changes the key that a user-code override has to match.
            If UserGetLabelDsc(NameOf(CompletedByContactID_SchoolName), tmp) = False Then
                ' The fallback is keyed by the bare column name "SchoolName", not by the prefixed
                ' property name, and takes the spaced English text as its second argument.
                tmp = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            ' When UserGetLabelDsc returned True, tmp is returned exactly as that call left it. A
            ' False result always replaces it with the language string.
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two stages: an explicit user-code verdict first, then a default
    ''' based on the view mode and whether the field has a value.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_SchoolName_Visible As Boolean
        Get
            ' Hide and Show override everything, and only Notspecified falls through to the mode
            ' rule.
            Select Case UserCodeCheckVisibility(NameOf(CompletedByContactID_SchoolName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read on every get, so a change of mode alters the result the
                    ' next time the binding asks.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            ' VB's = treats a Nothing string as equal to "", so both an empty
                            ' school name and a missing lookup hide the field in edit mode.
                            ' Example: lookup Nothing, ViewMode EditMode, verdict Notspecified;
                            ' the value is Nothing, Nothing = "" is True, and the result is False.
                            If CompletedByContactID_SchoolName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' Outside edit mode the field is shown even when its value is empty,
                            ' so the label stays visible beside a blank value.
                            Return True
                    End Select
                Case Else
                    ' Any verdict other than the three named values hides the field, so an
                    ' unhandled enum member defaults to hidden here.
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Personal Details Methods And Properties "

    ''' <summary>
    ''' This value and every later one read AssignedToContactID_ContactLK, so they all become
    ''' Nothing together when that lookup is absent, and their visibility checks then agree in edit
    ''' mode.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property AssignedToContactID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If

            ' Returns Nothing rather than "" when the lookup is missing; the visibility getter
            ' treats both the same through VB string equality.
            Return AssignedToContactID_ContactLK?.ContactName
        End Get
    End Property
    ''' <summary>
    ''' Uses the same label scheme as the school name. Overrides are keyed by
    ''' "AssignedToContactID_ContactName" and the language table by "ContactName".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactName_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_ContactName), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Follows the two-stage rule described for the school name, applied to the assigned contact's
    ''' name.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            ' Calling the value property here means design mode sees the
                            ' placeholder "(ContactName Value)". That text is non-empty, so the
                            ' field shows in edit mode at design time.
                            If AssignedToContactID_ContactName = "" Then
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
    ''' Being Boolean, this value has no text placeholder, so design mode returns False instead.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property AssignedToContactID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' Design mode has already returned above, so from here on the value comes from the
            ' assigned contact's lookup, or is False when no lookup is loaded.
            Return If(AssignedToContactID_ContactLK?.Individual, False)
        End Get
    End Property
    ''' <summary>
    ''' The language key and the English text are both "Individual", so the fallback label matches
    ''' the column name exactly.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Individual_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_Individual), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Unlike the string fields, both mode branches under Notspecified return True. The flag is
    ''' therefore shown in every mode and is never hidden for holding False.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_Individual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A False flag counts as a value here rather than as empty, so EditMode gives
                    ' the same result as any other mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute caps Title at 10 characters, tighter than the 30 allowed for the first, middle
    ''' and last name fields below.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property AssignedToContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If

            Return AssignedToContactID_ContactLK?.Title
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_Title_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_Title), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Example: Title "Mr", ViewMode EditMode, verdict Notspecified; "Mr" = "" is False, so the
    ''' getter returns True and the title shows.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_Title = "" Then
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
    ''' Reads FirstName from the same assigned-contact lookup. Like the other name parts, it is
    ''' Nothing when the lookup is not loaded.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AssignedToContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Return AssignedToContactID_ContactLK?.FirstName
        End Get
    End Property
    ''' <summary>
    ''' Overrides are keyed by "AssignedToContactID_FirstName" and the language fallback by
    ''' "FirstName" with the text "First Name".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_FirstName_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_FirstName), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return tmp
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            ' Only an exactly empty or Nothing value hides the field. A first name
                            ' of a single space is not equal to "" under =, so it stays visible in
                            ' edit mode.
                            If AssignedToContactID_FirstName = "" Then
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
    ''' Another 30-character name part read straight from the lookup with no trimming or joining
    ''' with the other name parts.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property AssignedToContactID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            End If

            Return AssignedToContactID_ContactLK?.MiddleName
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_MiddleName_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_MiddleName), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' In edit mode an absent middle name hides this field under the default rule, while a read
    ''' view still shows its label.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_MiddleName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            ' The value property is re-evaluated here rather than cached, so a
                            ' lookup loaded after the first check is picked up on the next get.
                            If AssignedToContactID_MiddleName = "" Then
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
    ''' The last name comes from the assigned contact as stored, independent of the ContactName
    ''' value above.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AssignedToContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            Return AssignedToContactID_ContactLK?.LastName
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_LastName_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_LastName), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' A user-code Show verdict keeps this field visible even when the last name is empty in edit
    ''' mode, because the empty check runs only under Notspecified.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_LastName = "" Then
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
    ''' KnownAs allows up to 100 characters, matching ContactName rather than the 30-character name
    ''' parts.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property AssignedToContactID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            End If

            Return AssignedToContactID_ContactLK?.KnownAs
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_KnownAs_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_KnownAs), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; under Notspecified in edit mode an empty KnownAs hides the field.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_KnownAs))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_KnownAs = "" Then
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

#Region " Contact Info Methods And Properties "

    ''' <summary>
    ''' Starts the contact info fields, which all read from the same assigned-contact lookup and
    ''' follow the same value, label and visibility pattern.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property AssignedToContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            Return AssignedToContactID_ContactLK?.Email
        End Get
    End Property
    ''' <summary>
    ''' The fallback key "Email" and the text "Email" are identical, so an untranslated label reads
    ''' the same as the column name.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Email_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_Email), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' With a missing lookup and ViewMode EditMode, the value is Nothing and the field hides; in
    ''' any other mode it shows with no value.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_Email = "" Then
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
    ''' The work email is a separate column from Email above, and neither falls back to the other
    ''' when empty.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property AssignedToContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If

            Return AssignedToContactID_ContactLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_WorkEmail_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_WorkEmail), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends only on this field's own value, so a filled Email does not keep an empty
    ''' WorkEmail visible in edit mode.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_WorkEmail = "" Then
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
    ''' At 256 characters this is the widest limit in the file. The value is returned as stored,
    ''' without any check of its format.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property AssignedToContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            End If

            Return AssignedToContactID_ContactLK?.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_WebSiteURL_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_WebSiteURL), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Design mode yields "(WebSiteURL Value)", which is non-empty, so this field shows in edit
    ''' mode at design time.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_WebSiteURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_WebSiteURL = "" Then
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
    ''' Phone numbers are plain strings of up to 20 characters, read from the lookup with no
    ''' formatting applied.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property AssignedToContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If

            Return AssignedToContactID_ContactLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_LandLine1_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_LandLine1), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Example: LandLine1 "" with ViewMode EditMode and verdict Notspecified; "" = "" is True, so
    ''' the result is False.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_LandLine1 = "" Then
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
    ''' The second land line is independent of the first; an empty LandLine1 does not affect this
    ''' field's value or visibility.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property AssignedToContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            End If

            Return AssignedToContactID_ContactLK?.LandLine2
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_LandLine2_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_LandLine2), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return tmp
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_LandLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_LandLine2 = "" Then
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
    ''' Mobile numbers share the 20-character limit of the land lines and come from the same lookup.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property AssignedToContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If

            Return AssignedToContactID_ContactLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_Mobile1_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_Mobile1), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' A user-code Hide verdict hides this field even when a mobile number is present, because Hide
    ''' is checked before the value.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_Mobile1 = "" Then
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
    ''' Reads Mobile2 from the same lookup; it is Nothing whenever AssignedToContactID_ContactLK is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property AssignedToContactID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            End If

            Return AssignedToContactID_ContactLK?.Mobile2
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_Mobile2_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_Mobile2), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return tmp
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_Mobile2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_Mobile2 = "" Then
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
    ''' Address lines are capped at 50 characters each and are read one per property rather than
    ''' combined.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property AssignedToContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            Return AssignedToContactID_ContactLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_AddressLine1_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_AddressLine1), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' In edit mode an empty first address line hides only this field; the other address lines are
    ''' judged by their own values.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_AddressLine1 = "" Then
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
    ''' The second address line follows the same null-propagating read as the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property AssignedToContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            Return AssignedToContactID_ContactLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_AddressLine2_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_AddressLine2), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return tmp
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_AddressLine2 = "" Then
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
    ''' Town allows 50 characters, like the address lines, and is Nothing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property AssignedToContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If

            Return AssignedToContactID_ContactLK?.Town
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_Town_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_Town), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Example: Town "Leeds" in a mode other than EditMode with verdict Notspecified; the inner
    ''' Case Else returns True without looking at the value.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_Town = "" Then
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
    ''' County shares the 50-character limit of the other address parts.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property AssignedToContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If

            Return AssignedToContactID_ContactLK?.County
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_County_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_County), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; an explicit Show from user code bypasses the empty-value test.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_County = "" Then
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
    ''' The postcode is capped at 10 characters and returned as stored, with no normalisation of
    ''' spacing or case.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property AssignedToContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If

            Return AssignedToContactID_ContactLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property AssignedToContactID_PostCode_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_PostCode), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' With verdict Notspecified in EditMode, a postcode of Nothing or "" hides the field; in every
    ''' other mode it shows.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssignedToContactID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            If AssignedToContactID_PostCode = "" Then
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
    ''' The attribute allows at most 3 characters here. The value is read from the lookup like every
    ''' other field, with Nothing when the lookup is absent.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property AssignedToContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            End If

            Return AssignedToContactID_ContactLK?.CountryCode
        End Get
    End Property
    ''' <summary>
    ''' Overrides are keyed by "AssignedToContactID_CountryCode" and the language fallback by
    ''' "CountryCode" with the text "Country Code".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CountryCode_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AssignedToContactID_CountryCode), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            ' Returns either the override text left in tmp or the language string, depending on
            ' what UserGetLabelDsc returned.
            Return tmp
        End Get
    End Property

#End Region

End Class
