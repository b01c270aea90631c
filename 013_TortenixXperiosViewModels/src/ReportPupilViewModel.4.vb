' Exposes read-only display data for a report's two looked-up records: the audition applicant and
' the contact who authorised the report. Each field gets a value property that reads through the
' lookup object with a null-conditional, a _Label that prefers a user-supplied caption and falls
' back to a localized string, and a _Visible that lets a user-code override decide before a
' mode-based default applies. Money fields also get a _Formatted string. Value getters return
' fixed placeholders in design mode, and the _Visible and _Formatted members read those getters,
' so they see the placeholders too. Nothing is cached: every getter recomputes on each read.
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModel
#Region " Pupil LK Records "
    ''' <summary>
    ''' The caption lookup is keyed by the full property name, but the language fallback uses the
    ''' bare key "FirstName". That key is the same one ReportAuthorisedBy_FirstName_Label uses, so
    ''' one translation changes both captions, while user captions can still differ per property.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_FirstName_Label As String
        Get
            Dim LabelText As String = ""
            ' LabelText starts empty and is returned as is whenever UserGetLabelDsc reports True.
            ' The key is a string literal, so renaming the property does not rename the key.
            If UserGetLabelDsc("AuditionApplicant_FirstName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Decides visibility in layers. An explicit Hide or Show from user code wins. When nothing is
    ''' specified, Add mode hides the field if it has no value, and every other mode shows it. Any
    ''' other enum value hides it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_FirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode() is only consulted on the Notspecified branch, so an override
                    ' short-circuits it entirely.
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            ' VB string equality treats Nothing as equal to "". So when the
                            ' applicant lookup is not loaded and the value comes back as Nothing,
                            ' the field is hidden in Add mode rather than throwing.
                            If Me.AuditionApplicant_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any enum member other than the three handled ones falls here and hides the
                ' field. A new member added to CheckVisibilityEnum would therefore default to
                ' hidden.
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Placeholder text is returned in design mode without touching the lookup object. Otherwise
    ''' the value comes from AuditionApplicant_AuditionApplicantLK, and ?. yields Nothing when that
    ''' object is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            ' Example: with the lookup object unset this returns Nothing.
            ' AuditionApplicant_LastName_Visible then compares Nothing = "" as True and hides the
            ' field in Add mode.
            Return Me.AuditionApplicant_AuditionApplicantLK?.LastName
        End Get
    End Property
    ''' <summary>
    ''' Same two-step caption resolution as the first-name label, with the language key "LastName"
    ''' and English default "Last Name". That key is shared with ReportAuthorisedBy_LastName_Label.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LastName_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("AuditionApplicant_LastName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Reads AuditionApplicant_LastName, so in design mode the placeholder "(LastName Value)" is
    ''' non-empty and the field counts as visible even in Add mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.AuditionApplicant_LastName = "" Then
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
    ''' Design mode returns False here rather than a placeholder, since the value is a Boolean.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Me.AuditionApplicant_AuditionApplicantLK?.BlockAllCommunication
        End Get
    End Property
    ''' <summary>
    ''' The language key "BlockAllCommunication" falls back to "Block All Communication" when no
    ''' user caption is supplied.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("AuditionApplicant_BlockAllCommunication", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Unlike the string fields, there is no empty-value check. The inner Select has only Case
    ''' Else, so Notspecified makes the flag visible in every mode, Add included, and a False value
    ''' is not treated as empty.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode() is still evaluated here even though every outcome is the same.
                    Select Case ViewMode()
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute is given an empty first argument here, unlike the tblContact fields.
    ''' Design mode returns 1, so the design-time formatted text and visibility reflect a non-zero
    ''' amount.
    ''' </summary>
    <VSEditor("", "TransValue")>
    Public ReadOnly Property AuditionApplicant_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The value is read through ?. from the applicant lookup object; the Decimal result
            ' feeds both AuditionApplicant_TransValue_Formatted and the zero test in
            ' AuditionApplicant_TransValue_Visible.
            Return Me.AuditionApplicant_AuditionApplicantLK?.TransValue
        End Get
    End Property
    ''' <summary>
    ''' Offers user code the first chance to format the amount through UserGetFormattedValue. Only
    ''' when that call reports False does it fall back to the standard currency format.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Formatted As String
        Get
            Dim txtEmp As String = ""
            If UserGetFormattedValue("AuditionApplicant_TransValue", txtEmp) = False Then
                ' "{0:c}" uses the current culture's currency symbol and decimals. Example: 1234.5
                ' becomes "$1,234.50" under en-US. The design-mode value 1 becomes "$1.00" there.
                txtEmp = String.Format("{0:c}", Me.AuditionApplicant_TransValue)
            End If
            Return txtEmp

        End Get
    End Property
    ''' <summary>
    ''' The language key is "TransValue" with the default "Trans Value".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("AuditionApplicant_TransValue", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' For this Decimal, "empty" means zero. In Add mode a value of 0 hides the field and any
    ''' non-zero amount shows it; outside Add mode it is always shown unless overridden.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionApplicant_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            ' Decimal equality ignores scale, so 0.00D = 0 is True. Example: a
                            ' stored 0.00 hides the field in Add mode, while 0.01 shows it.
                            If Me.AuditionApplicant_TransValue = 0 Then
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
    ''' Mirrors AuditionApplicant_TransValue: empty table argument on VSEditor, 1 in design mode,
    ''' otherwise the applicant lookup's PaidValue read through ?.
    ''' </summary>
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property AuditionApplicant_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.AuditionApplicant_AuditionApplicantLK?.PaidValue
        End Get
    End Property
    ''' <summary>
    ''' txtEmp keeps whatever UserGetFormattedValue leaves in it when that call reports True.
    ''' Otherwise it is replaced by the culture currency string of AuditionApplicant_PaidValue.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Formatted As String
        Get
            Dim txtEmp As String = ""
            If UserGetFormattedValue("AuditionApplicant_PaidValue", txtEmp) = False Then
                ' Example: a paid value of 250 is shown as "$250.00" under en-US and "£250.00"
                ' under en-GB.
                txtEmp = String.Format("{0:c}", Me.AuditionApplicant_PaidValue)
            End If
            Return txtEmp

        End Get
    End Property
    ''' <summary>
    ''' The language key is "PaidValue" with the default "Paid Value".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("AuditionApplicant_PaidValue", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Same zero-means-empty rule as the trans value. An applicant record whose paid amount is 0
    ''' hides this field in Add mode but shows it in every other mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionApplicant_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.AuditionApplicant_PaidValue = 0 Then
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

#Region " Authorised By LK Records "
    ''' <summary>
    ''' From here on, values come from ReportAuthorisedBy_ContactLK instead of the applicant lookup.
    ''' The attribute records a MaxLength of 100 for ContactName.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ReportAuthorisedBy_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.ContactName
        End Get
    End Property
    ''' <summary>
    ''' The language key is "ContactName" with the default "Contact Name". The user caption key is
    ''' "ReportAuthorisedBy_ContactName".
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ContactName_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_ContactName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' In Add mode an unset authorising contact yields Nothing for the name, which equals "" in VB,
    ''' so the field is hidden. Once a contact with a name is linked, it shows.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ContactName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_ContactName = "" Then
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
    ''' This Boolean falls back to False in design mode, like
    ''' AuditionApplicant_BlockAllCommunication.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ReportAuthorisedBy_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.Individual
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Individual_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_Individual", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' A Notspecified result always shows the flag, because the inner Select has no Add-mode
    ''' branch. Only an explicit Hide, or an unhandled enum value, hides it.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Individual_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The attribute caps Title at 10 characters, the shortest MaxLength among the contact fields
    ''' in this part of the class.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ReportAuthorisedBy_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.Title
        End Get
    End Property
    ''' <summary>
    ''' Both the language key and its default are "Title", so the caption reads the same with or
    ''' without a translation entry.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Title_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_Title", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' An empty title hides the field in Add mode. In any other view mode it is shown even when
    ''' empty, unless user code returns Hide.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Title_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_Title = "" Then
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
    ''' Uses the same tblContact "FirstName" column metadata as the applicant first name, but reads
    ''' from the authorising contact lookup.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ReportAuthorisedBy_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.FirstName
        End Get
    End Property
    ''' <summary>
    ''' Shares the "FirstName" language key with AuditionApplicant_FirstName_Label. Only the user
    ''' caption key, the property name, distinguishes the two.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_FirstName_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_FirstName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' The check calls ReportAuthorisedBy_FirstName, so each read of this property re-reads the
    ''' lookup value rather than using a stored copy.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_FirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_FirstName = "" Then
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
    ''' MiddleName is limited to 30 characters by its attribute and returns Nothing when the contact
    ''' lookup is unset.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ReportAuthorisedBy_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.MiddleName
        End Get
    End Property
    ''' <summary>
    ''' The language key is "MiddleName" with the default "Middle Name".
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_MiddleName_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_MiddleName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Example: a contact with no middle name is hidden in Add mode but appears as an empty field
    ''' in Edit mode, because only Add checks for emptiness.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_MiddleName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_MiddleName = "" Then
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
    ''' Carries the same VSEditor metadata as AuditionApplicant_LastName; only the lookup source
    ''' differs.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ReportAuthorisedBy_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.LastName
        End Get
    End Property
    ''' <summary>
    ''' The "LastName" key is shared with the applicant's last-name label, so a translation applies
    ''' to both.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_LastName_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_LastName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show from user code take precedence. Otherwise an empty or Nothing last name hides
    ''' the field only in Add mode.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_LastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_LastName = "" Then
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
    ''' KnownAs allows up to 100 characters per its attribute and falls back to the placeholder
    ''' "(KnownAs Value)" in design mode.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ReportAuthorisedBy_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.KnownAs
        End Get
    End Property
    ''' <summary>
    ''' The language key is "KnownAs" with the default "Known As".
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_KnownAs_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_KnownAs", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Follows the string rule: hidden in Add mode when blank, otherwise shown.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_KnownAs_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_KnownAs = "" Then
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
    ''' Returns the contact's Email through ?., so an unset contact yields Nothing rather than an
    ''' exception.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ReportAuthorisedBy_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.Email
        End Get
    End Property
    ''' <summary>
    ''' The key and default are both "Email", so the caption is unchanged with or without a
    ''' translation entry.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Email_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_Email", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' A contact with no email is hidden in Add mode. The comparison with "" also covers Nothing.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Email_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_Email = "" Then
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
    ''' WorkEmail is read separately from Email, and each has its own caption and visibility keys.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ReportAuthorisedBy_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.WorkEmail
        End Get
    End Property
    ''' <summary>
    ''' The language key is "WorkEmail" with the default "Work Email".
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_WorkEmail_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_WorkEmail", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' The rule is independent of ReportAuthorisedBy_Email_Visible, so one email field can be
    ''' hidden while the other shows.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_WorkEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_WorkEmail = "" Then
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
    ''' WebSiteURL has the largest MaxLength here, 256. The value is returned as stored, without any
    ''' URL validation in this getter.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ReportAuthorisedBy_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.WebSiteURL
        End Get
    End Property
    ''' <summary>
    ''' The language key is "WebSiteURL", and the default caption spaces it out to "Web Site URL".
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_WebSiteURL_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_WebSiteURL", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' A blank URL hides the field only while ViewMode() is Add.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_WebSiteURL_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_WebSiteURL = "" Then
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
    ''' LandLine1 is a string of at most 20 characters per its attribute, and is returned
    ''' unformatted.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ReportAuthorisedBy_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_LandLine1_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_LandLine1", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' A contact without a first land line is hidden in Add mode and shown, possibly empty, in
    ''' other modes.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_LandLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_LandLine1 = "" Then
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
    ''' The second land line reads its own column and has the same 20-character limit as the first.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ReportAuthorisedBy_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.LandLine2
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_LandLine2_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_LandLine2", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' The visibility of each phone field depends only on its own value, so LandLine2 may show
    ''' while LandLine1 is hidden.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_LandLine2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_LandLine2 = "" Then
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
    ''' Mobile1 is read through ?. from the authorising contact, with a 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ReportAuthorisedBy_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.Mobile1
        End Get
    End Property
    ''' <summary>
    ''' The language key is "Mobile1" with the default "Mobile 1".
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Mobile1_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_Mobile1", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' An empty Mobile1 hides the field in Add mode. An explicit Show from user code displays it
    ''' regardless.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Mobile1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_Mobile1 = "" Then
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
    ''' The second mobile number uses the placeholder "(Mobile2 Value)" in design mode, so it is
    ''' never blank there.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ReportAuthorisedBy_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.Mobile2
        End Get
    End Property
    ''' <summary>
    ''' The language key is "Mobile2" with the default "Mobile 2".
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Mobile2_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_Mobile2", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other strings: the Add-mode emptiness test treats Nothing and "" alike.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Mobile2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_Mobile2 = "" Then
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
    ''' AddressLine1 is capped at 50 characters by its attribute and read from the authorising
    ''' contact lookup.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ReportAuthorisedBy_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Return Me.ReportAuthorisedBy_ContactLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_AddressLine1_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy_AddressLine1", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' The last visibility check follows the string rule: a user-code Hide or Show decides first,
    ''' then a blank address hides the field in Add mode, and any unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_AddressLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case XperiosModuleEnums.ModeEnum.Add
                            If Me.ReportAuthorisedBy_AddressLine1 = "" Then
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

End Class
