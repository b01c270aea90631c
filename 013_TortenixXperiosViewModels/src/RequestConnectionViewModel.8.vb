Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModel


#Region "REFERENCE LOOKUP FIELDS"

#Region "ContactID_XXXXXX"

    ''' <summary>
    ''' Visible flag of ContactID_AnonymisedDate, Check the Visible property of ContactID_AnonymisedDate[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The boolean value of Visible</returns>
    '''<remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_AnonymisedDate_Visible() As Boolean
        Get
            ' A user-code Hide or Show result wins outright. Notspecified falls back to the
            ' view-mode rule below. The key string must match the property name, or per-field
            ' overrides set under that name never reach this column.
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain AnonymisedDate field.
                            ' In List mode the column is shown only when ContactID_AnonymisedDate
                            ' has a value. In every other view mode it is shown whether or not
                            ' there is a value.
                            If Not Me.ContactID_AnonymisedDate.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any visibility result other than Hide, Show or Notspecified hides the column
                ' rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "ContactID_XXXXXX"

    ''' <summary>
    ''' UserArchive REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.UserArchive</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive() As Boolean
        Get
            ' The design-mode test comes before the lookup is read, so the designer never reads
            ' ContactID_ContactLK.
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup reads as False, which cannot be told from a contact whose
            ' UserArchive flag really is False.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.UserArchive
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of UserArchive, Check the Visible Label property of UserArchive[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_UserArchive_Label() As String
        Get
            ' The user override lookup gets first say, keyed by the full property name. The
            ' translated default is used only when UserGetLabelDsc returns False.
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("ContactID_UserArchive", tmpLabel) Then
                ' The language key is the bare field name, and the second argument is the default
                ' text passed along with it.
                tmpLabel = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of UserArchive, Check the Visible property of UserArchive[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_UserArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, List included.
                    ' Unlike the text and number fields, it has no empty value to hide on.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DebtorArchive REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.DebtorArchive</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive() As Boolean
        Get
            ' Checked before the lookup is read, so the designer never reads ContactID_ContactLK
            ' for this flag.
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup reads as False, the same as a DebtorArchive flag that
            ' really is False.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.DebtorArchive
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of DebtorArchive, Check the Visible Label property of DebtorArchive[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_DebtorArchive_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_DebtorArchive" takes precedence; the translation is
            ' only the fallback.
            If Not UserGetLabelDsc("ContactID_DebtorArchive", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of DebtorArchive, Check the Visible property of DebtorArchive[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_DebtorArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SchoolArchive REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.SchoolArchive</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup reads as False, the same as an unset SchoolArchive flag.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.SchoolArchive
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of SchoolArchive, Check the Visible Label property of SchoolArchive[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_SchoolArchive_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_SchoolArchive" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_SchoolArchive", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of SchoolArchive, Check the Visible property of SchoolArchive[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_SchoolArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CentreArchive REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.CentreArchive</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup reads as False, the same as an unset CentreArchive flag.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.CentreArchive
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of CentreArchive, Check the Visible Label property of CentreArchive[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_CentreArchive_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_CentreArchive" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_CentreArchive", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of CentreArchive, Check the Visible property of CentreArchive[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_CentreArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TeacherArchive REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.TeacherArchive</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup reads as False, the same as an unset TeacherArchive flag.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.TeacherArchive
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of TeacherArchive, Check the Visible Label property of TeacherArchive[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_TeacherArchive_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_TeacherArchive" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_TeacherArchive", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of TeacherArchive, Check the Visible property of TeacherArchive[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_TeacherArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BookerArchive REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.BookerArchive</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup reads as False, the same as an unset BookerArchive flag.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.BookerArchive
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of BookerArchive, Check the Visible Label property of BookerArchive[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_BookerArchive_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_BookerArchive" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_BookerArchive", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of BookerArchive, Check the Visible property of BookerArchive[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_BookerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PupilArchive REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.PupilArchive</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup reads as False, the same as an unset PupilArchive flag.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.PupilArchive
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of PupilArchive, Check the Visible Label property of PupilArchive[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_PupilArchive_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_PupilArchive" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_PupilArchive", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of PupilArchive, Check the Visible property of PupilArchive[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_PupilArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' RepairerArchive REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.RepairerArchive</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup reads as False, the same as an unset RepairerArchive flag.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.RepairerArchive
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of RepairerArchive, Check the Visible Label property of RepairerArchive[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_RepairerArchive_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_RepairerArchive" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_RepairerArchive", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of RepairerArchive, Check the Visible property of RepairerArchive[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_RepairerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CustomerArchive REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.CustomerArchive</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup reads as False, the same as an unset CustomerArchive flag.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.CustomerArchive
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of CustomerArchive, Check the Visible Label property of CustomerArchive[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_CustomerArchive_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_CustomerArchive" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_CustomerArchive", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of CustomerArchive, Check the Visible property of CustomerArchive[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_CustomerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' AccountNo REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.AccountNo</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo() As String
        Get
            ' The placeholder text is non-empty, so the List-mode empty test in
            ' ContactID_AccountNo_Visible keeps the column shown in the designer.
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)" 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' With no lookup this returns Nothing rather than "". Callers that compare with VB "="
            ' treat it as empty, but calling String methods on it directly would fail.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.AccountNo
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of AccountNo, Check the Visible Label property of AccountNo[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_AccountNo_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_AccountNo" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_AccountNo", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of AccountNo, Check the Visible property of AccountNo[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_AccountNo_Visible() As Boolean
        Get
            ' A user-code Hide or Show wins. For Notspecified, List mode hides an empty account
            ' number and every other mode shows it.
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain AccountNo field.
                            ' VB string "=" treats Nothing and "" as equal. So a missing contact
                            ' lookup, which makes ContactID_AccountNo return Nothing, hides the
                            ' column in List mode just as an empty account number does.
                            If Me.ContactID_AccountNo = "" Then Return False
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
    ''' CustomerNo REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.CustomerNo</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo() As Integer
        Get
            ' Design mode returns 1 rather than 0, so the List-mode zero test in
            ' ContactID_CustomerNo_Visible keeps the column shown in the designer.
            If Bootstrapper.IsDesignMode Then Return 1 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' Returns 0 when no contact lookup is loaded. The visibility rule below relies on 0 to
            ' hide the column in List mode.
            If tmpLK Is Nothing Then Return 0
            Return tmpLK.CustomerNo
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of CustomerNo, Check the Visible Label property of CustomerNo[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_CustomerNo_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_CustomerNo" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_CustomerNo", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of CustomerNo, Check the Visible property of CustomerNo[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_CustomerNo_Visible() As Boolean
        Get
            ' A user-code Hide or Show wins. For Notspecified, List mode hides a zero customer
            ' number and every other mode shows it.
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain CustomerNo field.
                            ' A missing contact lookup makes ContactID_CustomerNo return 0. That
                            ' means a contact whose customer number really is 0 is hidden in List
                            ' mode exactly like a request with no contact lookup.
                            If Me.ContactID_CustomerNo = 0 Then Return False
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
    ''' SchoolArea REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.SchoolArea</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea() As System.Guid?
        Get
            ' Design mode returns a non-null Guid, so HasValue is True and the List-mode test in
            ' ContactID_SchoolArea_Visible keeps the column shown in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup gives Nothing, so HasValue is False for both a missing
            ' lookup and an unset area.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.SchoolArea
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of SchoolArea, Check the Visible Label property of SchoolArea[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_SchoolArea_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_SchoolArea" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_SchoolArea", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of SchoolArea, Check the Visible property of SchoolArea[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_SchoolArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain SchoolArea field.
                            ' With no contact lookup ContactID_SchoolArea is Nothing, so in List
                            ' mode the column hides both when the area is unset and when the
                            ' lookup is missing.
                            If Not Me.ContactID_SchoolArea.HasValue Then Return False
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
    ''' CentreArea REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.CentreArea</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea() As System.Guid?
        Get
            ' Design mode returns a non-null Guid, so HasValue is True and the List-mode test in
            ' ContactID_CentreArea_Visible keeps the column in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup gives Nothing, so HasValue is False for both a missing
            ' lookup and an unset area.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.CentreArea
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of CentreArea, Check the Visible Label property of CentreArea[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_CentreArea_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_CentreArea" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_CentreArea", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of CentreArea, Check the Visible property of CentreArea[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_CentreArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain CentreArea field.
                            ' In List mode the column hides both when the centre area is unset and
                            ' when the contact lookup is missing.
                            If Not Me.ContactID_CentreArea.HasValue Then Return False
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
    ''' TeacherArea REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.TeacherArea</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea() As System.Guid?
        Get
            ' Design mode returns a non-null Guid, so HasValue is True and the List-mode test in
            ' ContactID_TeacherArea_Visible keeps the column in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing contact lookup gives Nothing, so HasValue is False for both a missing
            ' lookup and an unset area.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.TeacherArea
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of TeacherArea, Check the Visible Label property of TeacherArea[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_TeacherArea_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_TeacherArea" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_TeacherArea", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of TeacherArea, Check the Visible property of TeacherArea[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_TeacherArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain TeacherArea field.
                            ' In List mode the column hides both when the teacher area is unset
                            ' and when the contact lookup is missing.
                            If Not Me.ContactID_TeacherArea.HasValue Then Return False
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
    ''' SchoolName REF field of Contact , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Contact.SchoolName</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName() As String
        Get
            ' The placeholder text is non-empty, so the List-mode empty test in
            ' ContactID_SchoolName_Visible keeps the column shown in the designer.
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)" 'Design mode not support lookup field value.
            Dim tmpLK As LKContactViewModel = Me.ContactID_ContactLK
            ' Returns Nothing with no lookup. The List-mode check below treats this the same as an
            ' empty school name.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.SchoolName
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of SchoolName, Check the Visible Label property of SchoolName[ContactID] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_SchoolName_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "ContactID_SchoolName" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("ContactID_SchoolName", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of SchoolName, Check the Visible property of SchoolName[ContactID] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property ContactID_SchoolName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain SchoolName field.
                            ' Nothing and "" compare equal here, so a missing lookup and a blank
                            ' school name both hide the column in List mode.
                            If Me.ContactID_SchoolName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EthnicGroup_XXXXXX"

    ''' <summary>
    ''' EthnicGroupDsc REF field of EthnicGroup , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of EthnicGroup.EthnicGroupDsc</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblEthnicGroup", "EthnicGroupDsc", MaxLength:=50)>
    Public ReadOnly Property EthnicGroup_EthnicGroupDsc() As String
        Get
            ' The placeholder text is non-empty, so the List-mode empty test in
            ' EthnicGroup_EthnicGroupDsc_Visible keeps the column shown in the designer.
            If Bootstrapper.IsDesignMode Then Return "(EthnicGroupDsc Value)" 'Design mode not support lookup field value.
            ' Reads the ethnic group lookup, not the contact lookup. This field depends only on
            ' EthnicGroup_EthnicGroupLK being loaded.
            Dim tmpLK As LKEthnicGroupViewModel = Me.EthnicGroup_EthnicGroupLK
            ' Returns Nothing with no ethnic group lookup. The List-mode check treats that the
            ' same as an empty description.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.EthnicGroupDsc
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of EthnicGroup_EthnicGroupDsc, Check the Visible Label property of EthnicGroupDsc[EthnicGroup] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_EthnicGroupDsc_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "EthnicGroup_EthnicGroupDsc" takes precedence. The fallback
            ' language key "EthnicGroupDsc" has the default text "Ethnic Group".
            If Not UserGetLabelDsc("EthnicGroup_EthnicGroupDsc", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("EthnicGroupDsc", "Ethnic Group")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible flag of EthnicGroup_EthnicGroupDsc, Check the Visible property of EthnicGroupDsc[EthnicGroup] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_EthnicGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_EthnicGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain EthnicGroupDsc field.
                            ' Nothing and "" compare equal here, so a missing ethnic group lookup
                            ' and a blank description both hide the column in List mode.
                            If Me.EthnicGroup_EthnicGroupDsc = "" Then Return False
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
    ''' Visible Label of EthnicGroup_Archive, Check the Visible Label property of Archive[EthnicGroup] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_Archive_Label() As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("EthnicGroup_Archive", tmpLabel) Then
                ' The bare "Archive" key is generic. This label is told apart from other archive
                ' labels only by the "EthnicGroup_Archive" override key passed to UserGetLabelDsc
                ' above.
                tmpLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of EthnicGroup_Archive, Check the Visible property of Archive[EthnicGroup] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this label's column is shown in every view mode, including
                    ' List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Position REF field of EthnicGroup , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of EthnicGroup.Position</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblEthnicGroup", "Position")>
    Public ReadOnly Property EthnicGroup_Position() As Integer
        Get
            ' Design mode returns 1 rather than 0, so the List-mode zero test in
            ' EthnicGroup_Position_Visible keeps the column shown in the designer.
            If Bootstrapper.IsDesignMode Then Return 1 'Design mode not support lookup field value.
            Dim tmpLK As LKEthnicGroupViewModel = Me.EthnicGroup_EthnicGroupLK
            ' Returns 0 with no ethnic group lookup, so List mode hides the column in the same way
            ' as for a real position of 0.
            If tmpLK Is Nothing Then Return 0
            Return tmpLK.Position
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of EthnicGroup_Position, Check the Visible Label property of Position[EthnicGroup] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_Position_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The language key "Position" is generic, so this label shares its translation with
            ' any other field using that key unless the "EthnicGroup_Position" override is set.
            If Not UserGetLabelDsc("EthnicGroup_Position", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible flag of EthnicGroup_Position, Check the Visible property of Position[EthnicGroup] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain Position field.
                            ' A position of 0 cannot be told apart from a missing ethnic group
                            ' lookup; both hide the column in List mode.
                            If Me.EthnicGroup_Position = 0 Then Return False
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
    ''' CentralCodes REF field of EthnicGroup , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of EthnicGroup.CentralCodes</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblEthnicGroup", "CentralCodes", MaxLength:=50)>
    Public ReadOnly Property EthnicGroup_CentralCodes() As String
        Get
            ' The placeholder text is non-empty, so the List-mode empty test in
            ' EthnicGroup_CentralCodes_Visible keeps the column shown in the designer.
            If Bootstrapper.IsDesignMode Then Return "(CentralCodes Value)" 'Design mode not support lookup field value.
            Dim tmpLK As LKEthnicGroupViewModel = Me.EthnicGroup_EthnicGroupLK
            ' Returns Nothing with no ethnic group lookup. The List-mode check treats that the
            ' same as empty codes.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.CentralCodes
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of EthnicGroup_CentralCodes, Check the Visible Label property of CentralCodes[EthnicGroup] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_CentralCodes_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "EthnicGroup_CentralCodes" takes precedence over the translated
            ' default.
            If Not UserGetLabelDsc("EthnicGroup_CentralCodes", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("CentralCodes", "Central Codes")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible flag of EthnicGroup_CentralCodes, Check the Visible property of CentralCodes[EthnicGroup] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_CentralCodes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_CentralCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain CentralCodes field.
                            ' Nothing and "" compare equal here, so a missing lookup and blank
                            ' central codes both hide the column in List mode.
                            If Me.EthnicGroup_CentralCodes = "" Then Return False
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
    ''' SelfIdentify REF field of EthnicGroup , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of EthnicGroup.SelfIdentify</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblEthnicGroup", "SelfIdentify")>
    Public ReadOnly Property EthnicGroup_SelfIdentify() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKEthnicGroupViewModel = Me.EthnicGroup_EthnicGroupLK
            ' A missing ethnic group lookup reads as False, the same as an ethnic group whose
            ' SelfIdentify flag really is False.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.SelfIdentify
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of EthnicGroup_SelfIdentify, Check the Visible Label property of SelfIdentify[EthnicGroup] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_SelfIdentify_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override key is prefixed with "EthnicGroup_" while the language key below is
            ' not. Renaming the property means changing the override key, but not the translation
            ' key.
            If Not UserGetLabelDsc("EthnicGroup_SelfIdentify", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of EthnicGroup_SelfIdentify, Check the Visible property of SelfIdentify[EthnicGroup] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property EthnicGroup_SelfIdentify_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_SelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Gender_XXXXXX"

    ''' <summary>
    ''' GenderDsc REF field of Gender , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Gender.GenderDsc</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblGender", "GenderDsc", MaxLength:=30)>
    Public ReadOnly Property Gender_GenderDsc() As String
        Get
            ' The placeholder text is non-empty, so the List-mode empty test in
            ' Gender_GenderDsc_Visible keeps the column shown in the designer.
            If Bootstrapper.IsDesignMode Then Return "(GenderDsc Value)" 'Design mode not support lookup field value.
            ' Reads the gender lookup, so this field depends only on Gender_GenderLK being loaded.
            Dim tmpLK As LKGenderViewModel = Me.Gender_GenderLK
            ' Returns Nothing with no gender lookup. The List-mode check treats that the same as
            ' an empty description.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.GenderDsc
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of Gender_GenderDsc, Check the Visible Label property of GenderDsc[Gender] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property Gender_GenderDsc_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "Gender_GenderDsc" takes precedence. The fallback language key
            ' "GenderDsc" has the default text "Gender".
            If Not UserGetLabelDsc("Gender_GenderDsc", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible flag of Gender_GenderDsc, Check the Visible property of GenderDsc[Gender] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property Gender_GenderDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_GenderDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List  'In List Mode, normally will not contain GenderDsc field.
                            ' Nothing and "" compare equal here, so a missing gender lookup and a
                            ' blank description both hide the column in List mode.
                            If Me.Gender_GenderDsc = "" Then Return False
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
    ''' SelfIdentify REF field of Gender , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Gender.SelfIdentify</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblGender", "SelfIdentify")>
    Public ReadOnly Property Gender_SelfIdentify() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False 'Design mode not support lookup field value.
            Dim tmpLK As LKGenderViewModel = Me.Gender_GenderLK
            ' A missing gender lookup reads as False, the same as a gender whose SelfIdentify flag
            ' really is False.
            If tmpLK Is Nothing Then Return False
            Return tmpLK.SelfIdentify
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of Gender_SelfIdentify, Check the Visible Label property of SelfIdentify[Gender] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property Gender_SelfIdentify_Label() As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("Gender_SelfIdentify", tmpLabel) Then
                ' The language key "SelfIdentify" is the same one EthnicGroup_SelfIdentify_Label
                ' uses, so both labels share one translation. They differ only when a user
                ' override exists for "Gender_SelfIdentify" or "EthnicGroup_SelfIdentify".
                tmpLabel = XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
            End If
            Return tmpLabel
        End Get
    End Property
    '''' <summary>
    '''' Visible flag of Gender_SelfIdentify, Check the Visible property of SelfIdentify[Gender] Control in the Grid/Form view.
    '''' </summary>
    '''' <returns>The boolean value of Visible</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property Gender_SelfIdentify_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_SelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    ' With no override this flag is shown in every view mode, including List.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pronoun REF field of Gender , use as data grid/form column bind
    ''' </summary>
    ''' <returns>The data of Gender.Pronoun</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    <VSEditor("tblGender", "Pronoun", MaxLength:=50)>
    Public ReadOnly Property Gender_Pronoun() As String
        Get
            ' The placeholder text stands in for the pronoun only while designing. At run time the
            ' value comes from Gender_GenderLK.
            If Bootstrapper.IsDesignMode Then Return "(Pronoun Value)" 'Design mode not support lookup field value.
            Dim tmpLK As LKGenderViewModel = Me.Gender_GenderLK
            ' Returns Nothing, not "", when no gender lookup is loaded, so callers must handle a
            ' null pronoun.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.Pronoun
        End Get
    End Property
    ''' <summary>
    ''' Visible Label of Gender_Pronoun, Check the Visible Label property of Pronoun[Gender] Control in the Grid/Form view.
    ''' </summary>
    ''' <returns>The Language string value of Label</returns>
    ''' <remarks>Generate by VBClassConverter tools</remarks>
    Public ReadOnly Property Gender_Pronoun_Label() As String
        Get
            Dim tmpLabel As String = ""
            ' The override keyed "Gender_Pronoun" takes precedence over the translated default
            ' "Pronoun".
            If Not UserGetLabelDsc("Gender_Pronoun", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("Pronoun", "Pronoun")
            End If
            Return tmpLabel
        End Get
    End Property

#End Region

#End Region


End Class
