#If Not xpdoNoXPOBJECTDef Then
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Booker_Archive Property"
    ''' <summary>
    ''' Each field below follows the same pattern: a value, an optional _Formatted text, a
    ''' _Label and a _Visible flag. Each of the last three asks the user-code hook for the
    ''' member first and only falls back to the built-in rule when the hook declines.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Label() As String
        Get
            Dim dsc As String = ""
            ' UserGetLabelDsc returns False when no override is set for this member. In that
            ' case the label comes from XperiosLanguage, with the second argument as the
            ' fallback text.
            If UserGetLabelDsc(MemberNames.Booker_Archive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Visible() As Boolean
        Get
            ' No, Yes and Default are handled explicitly. Any other result from
            ' UserCodeCheckVisibility falls through to the final Return False and hides the
            ' field.
            Select Case UserCodeCheckVisibility(MemberNames.Booker_Archive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    ' This Select has only Case Else, so under Default the field is visible in
                    ' every view mode. Unlike the date and text fields, an archive flag has no
                    ' empty state to hide on.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' This line is reached only when the visibility result matches none of the cases
            ' above.
            Return False
        End Get
    End Property
#End Region
#Region "Booker_ArchivedDate Property"
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Booker_ArchivedDate As Date?
        Get
            ' In design mode a fixed sample value is returned, so a designer can render the
            ' field without loading a contact.
            If Bootstrapper.IsDesignMode = True Then
                ' This is a design-time sample only. It does not come from the booker contact.
                Return CDate("01-Jan-2000")
            End If
            ' This is Nothing when there is no booker contact or when the contact has no
            ' archived date. The _Formatted and _Visible members rely on that Nothing to show
            ' a blank or to hide the field.
            Return Booker_ContactLK?.ArchivedDate
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue(MemberNames.Booker_ArchivedDate, ret) = False Then
                If Booker_ArchivedDate.HasValue Then
                    ' The month abbreviation follows CurrentUICulture, not CurrentCulture. For
                    ' example, 5 March 2024 shows as "05-Mar-24" under an English UI culture.
                    ' Nothing is written when the date is empty, so the result stays "".
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ArchivedDate)
                End If
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_ArchivedDate, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ArchivedDate", "Archived Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_ArchivedDate)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View

                            ' Only a missing date hides the field, and only in View mode. In
                            ' every other mode the field stays visible even when empty so it
                            ' can be shown as a blank.
                            If Booker_ArchivedDate Is Nothing Then
                                Return False
                            End If
                    End Select
                    ' This is reached for every mode except View, and for View when a date is
                    ' present.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_AnonymisedDate Property"
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Booker_AnonymisedDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            ' As with the archived date, a missing contact and a missing date both give
            ' Nothing.
            Return Booker_ContactLK?.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue(MemberNames.Booker_AnonymisedDate, ret) = False Then
                If Booker_AnonymisedDate.HasValue Then
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_AnonymisedDate)
                End If
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_AnonymisedDate, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_AnonymisedDate)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View

                            If Booker_AnonymisedDate Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_UserArchive Property"
    ''' <summary>
    ''' This flag is bound with an empty table name in VSEditor, unlike the dates, which name
    ''' tblContact.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Booker_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            ' The value is read through the null-conditional operator, so the result depends
            ' on Booker_ContactLK being loaded.
            Return Booker_ContactLK?.UserArchive
        End Get
    End Property

    Public ReadOnly Property Booker_UserArchive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_UserArchive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_UserArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_UserArchive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_DebtorArchive Property"
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Booker_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Return Booker_ContactLK?.DebtorArchive
        End Get
    End Property

    Public ReadOnly Property Booker_DebtorArchive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_DebtorArchive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_DebtorArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_DebtorArchive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_SchoolArchive Property"
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Booker_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Return Booker_ContactLK?.SchoolArchive
        End Get
    End Property

    Public ReadOnly Property Booker_SchoolArchive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_SchoolArchive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_SchoolArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_SchoolArchive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_CentreArchive Property"
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Booker_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Return Booker_ContactLK?.CentreArchive
        End Get
    End Property

    Public ReadOnly Property Booker_CentreArchive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_CentreArchive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_CentreArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_CentreArchive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_TeacherArchive Property"
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Booker_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Return Booker_ContactLK?.TeacherArchive
        End Get
    End Property

    Public ReadOnly Property Booker_TeacherArchive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_TeacherArchive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_TeacherArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_TeacherArchive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_BookerArchive Property"
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Booker_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Return Booker_ContactLK?.BookerArchive
        End Get
    End Property

    Public ReadOnly Property Booker_BookerArchive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_BookerArchive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_BookerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_BookerArchive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_PupilArchive Property"
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Booker_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Return Booker_ContactLK?.PupilArchive
        End Get
    End Property

    Public ReadOnly Property Booker_PupilArchive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_PupilArchive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_PupilArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_PupilArchive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_RepairerArchive Property"
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Booker_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Return Booker_ContactLK?.RepairerArchive
        End Get
    End Property

    Public ReadOnly Property Booker_RepairerArchive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_RepairerArchive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_RepairerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_RepairerArchive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_CustomerArchive Property"
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Booker_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Return Booker_ContactLK?.CustomerArchive
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerArchive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_CustomerArchive, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_CustomerArchive)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_AccountNo Property"
    ''' <summary>
    ''' MaxLength:=30 limits editors bound to this member to 30 characters.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Booker_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AccountNo Value)"
            End If
            ' This returns Nothing when Booker_ContactLK is not set. The View-mode visibility
            ' rule treats that the same as an empty account number.
            Return Booker_ContactLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property Booker_AccountNo_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_AccountNo, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_AccountNo)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View

                            ' VB's string "=" treats Nothing and "" as equal. This hides the
                            ' field in View mode both when there is no booker contact and when
                            ' the account number is empty.
                            If Booker_AccountNo = "" Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Booker_CustomerNo Property"
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Booker_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' A design-time sample only.
                Return 1
            End If
            Return Booker_ContactLK?.CustomerNo
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerNo_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Booker_CustomerNo, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Booker_CustomerNo)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View

                            ' VB treats Nothing for an Integer as 0, so this hides a customer
                            ' number of 0 in View mode. A real customer number of 0 is
                            ' therefore indistinguishable from "no value" here.
                            If Booker_CustomerNo = Nothing Then
                                Return False
                            End If
                    End Select
                    ' This is reached for every mode except View, and for View when the
                    ' customer number is not 0.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Debtor_DisplayName Property"
    ''' <summary>
    ''' This property has no label, formatted text or visibility members. It returns Nothing
    ''' when no debtor is linked.
    ''' </summary>
    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            End If
            Return Debtor_DebtorLK?.DisplayName
        End Get
    End Property
#End Region
#Region "Debtor_AccountNo Property"
    ''' <summary>
    ''' This is bound to tblDebtor with the same 30-character limit as the booker's account
    ''' number. The two properties share the "AccountNo" language key, so they get the same
    ''' default label.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AccountNo Value)"
            End If
            Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Debtor_AccountNo, dsc) = False Then
                ' This uses the same language key and fallback text as Booker_AccountNo_Label.
                ' Changing the key here changes only the debtor's label.
                dsc = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Debtor_AccountNo)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View

                            ' A Nothing account number (no linked debtor) and an empty one are
                            ' treated alike and hide the field in View mode.
                            If Debtor_AccountNo = "" Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Debtor_DebtorStatus Property"
    ''' <summary>
    ''' MaxLength:=1 matches the single-character codes that Debtor_DebtorStatus_Formatted
    ''' decodes.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The sample "C" makes the designer show the "Closed" text.
                Return "C"
            End If
            ' This is Nothing when no debtor is linked, which yields an empty formatted text
            ' and, in View mode, a hidden field.
            Return Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String
        Get
            Dim ret As String = ""
            ' An override from UserGetFormattedValue takes precedence over the built-in code
            ' mapping. When it returns True, its text is used even if the status is Nothing.
            If UserGetFormattedValue(MemberNames.Debtor_DebtorStatus, ret) = False Then
                If Debtor_DebtorStatus Is Nothing Then
                    ' Without a status there is nothing to map, so the text is blank rather
                    ' than one of the three code words.
                    ret = ""
                Else
                    ' Only the codes "C", "H" and "N" are mapped. The match is case-sensitive,
                    ' so "c" or any other code falls through to "". The English words are
                    ' returned as they are and are not passed through XperiosLanguage.
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            ret = "Closed"
                        Case "H"
                            ret = "Held"
                        Case "N"
                            ret = "Normal"
                        Case Else
                            ' An unknown code gives an empty text while the raw code is still
                            ' kept in Debtor_DebtorStatus.
                            ret = ""
                    End Select
                End If
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(MemberNames.Debtor_DebtorStatus, dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Debtor_DebtorStatus)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View

                            ' Nothing and "" compare equal here, so a missing debtor and a
                            ' blank status both hide the field in View mode. An unrecognised
                            ' status code still shows, even though it formats to "".
                            If Debtor_DebtorStatus = "" Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This governs one status option rather than the field itself. Under Default it is visible
    ''' in every view mode, with no empty-value rule. Each of the three options has its own
    ''' member name, so each can be hidden separately.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Debtor_DebtorStatus_Closed)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    ' The option stays visible in every view mode unless user code says No.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Debtor_DebtorStatus_Held)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(MemberNames.Debtor_DebtorStatus_Normal)
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
End Class
#End If
