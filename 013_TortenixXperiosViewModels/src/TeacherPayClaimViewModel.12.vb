' Exposes the linked teacher's and teaching contract's fields as read-only values, each paired
' with a display label and a visibility flag for the claim screen to bind to. Value getters read
' from one of two lookup view models, TeacherID_TeacherLK or TeacherContract_TeacherContractLK.
' They return a fixed placeholder in design mode and Nothing, or the type's default, when the
' lookup is absent. Label getters ask UserGetLabelDsc for an override first and fall back to
' XperiosLanguage. Visibility getters ask UserCodeCheckVisibility first, and only a Notspecified
' answer lets ViewMode decide; in DefaultViewMode many fields then hide when their value is empty.
' Nothing is cached here, so every value read goes back to the lookup.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Core

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Properties"

#Region "TeacherID_PLINotes_Label"
    ''' <summary>
    ''' Label for the PLINotes field of the linked teacher. The override hook is keyed by the
    ''' prefixed property name "TeacherID_PLINotes", while the language store is keyed by the bare
    ''' column name "PLINotes", so an override can target this screen's field without altering the
    ''' language entry.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLINotes_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' When UserGetLabelDsc returns True, whatever LabelDsc holds after the call is
            ' returned as is, even an empty string; the language store is consulted only when it
            ' returns False.
            If Not UserGetLabelDsc("TeacherID_PLINotes", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If

            ' On the fallback path the result is whatever GetLanguageString gives for the key and
            ' default text, so the label getter itself never builds or formats text.
            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_PLINotes_Visible"
    ''' <summary>
    ''' Visibility is decided in two stages: a Hide or Show answer from user code wins outright, and
    ''' only Notspecified lets the view mode and the field's value decide.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
        Get
            ' The key here is the same prefixed name used by the label getter, so one name
            ' addresses both the label and the visibility hooks for this field; renaming it in one
            ' place alone would split them.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_PLINotes")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only DefaultViewMode applies the emptiness test; every other view mode shows
                    ' the field even when it has no value.
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' VB string equality treats Nothing as equal to "", so both a Nothing
                            ' value and an empty string hide the field here. Example: a value of
                            ' "" gives "" = "" and returns False, while "x" returns True.
                            If TeacherID_PLINotes = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified lands here
                ' and hides the field rather than showing it.
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_EmergencyContactName"
    ''' <summary>
    ''' Obtains the value of TeacherID_EmergencyContactName
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName As String
        Get
            ' In design mode a fixed placeholder string is returned before the lookup is touched,
            ' so the designer needs no loaded teacher. Because the placeholder is non-empty, the
            ' paired visibility getter also shows the field in DefaultViewMode.
            If (Bootstrapper.IsDesignMode = True) Then Return "(EmergencyContactName Value)"
            ' The lookup is read once into a local, so the null check and the member read act on
            ' the same instance and the lookup property is evaluated only once per call.
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' With no linked teacher this returns a null String; the visibility getter's
            ' comparison with "" treats that as empty and hides the field in DefaultViewMode.
            If l Is Nothing Then Return Nothing
            Return l.EmergencyContactName
        End Get
    End Property
#End Region

#Region "TeacherID_EmergencyContactName_Label"
    ''' <summary>
    ''' Same override-then-language pattern as the other labels; "Emergency Contact Name" is only
    ''' the default text handed to the language store with the key "EmergencyContactName".
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TeacherID_EmergencyContactName", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_EmergencyContactName_Visible"
    ''' <summary>
    ''' Follows the same two-stage rule; in DefaultViewMode the emergency contact name shows only
    ''' when it has text.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
        Get
            ' The override is looked up by "TeacherID_EmergencyContactName" on every read, since
            ' nothing is cached, so a change in what user code answers takes effect on the next
            ' evaluation.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_EmergencyContactName")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' This reads TeacherID_EmergencyContactName, which fetches the teacher
                            ' lookup again, so each visibility evaluation costs one more lookup
                            ' read in addition to any binding of the value itself.
                            If TeacherID_EmergencyContactName = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_EmergencyContactTelNo"
    ''' <summary>
    ''' Obtains the value of TeacherID_EmergencyContactTelNo
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo As String
        Get
            ' The attribute declares a MaxLength of 20, but this getter does not enforce it; it
            ' returns the lookup's text unchanged, or the placeholder in design mode.
            If (Bootstrapper.IsDesignMode = True) Then Return "(EmergencyContactTelNo Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' A missing lookup and an empty telephone number give the same visible result in
            ' DefaultViewMode, because both compare equal to "" in the visibility getter.
            If l Is Nothing Then Return Nothing
            Return l.EmergencyContactTelNo
        End Get
    End Property
#End Region

#Region "TeacherID_EmergencyContactTelNo_Label"
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' An override supplied under any other key than "TeacherID_EmergencyContactTelNo" will
            ' not reach this label; the language key "EmergencyContactTelNo" is used only on the
            ' fallback path.
            If Not UserGetLabelDsc("TeacherID_EmergencyContactTelNo", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_EmergencyContactTelNo_Visible"
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            ' Show from user code makes the field visible even when the telephone number is empty,
            ' since the emptiness test below is reached only for Notspecified.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' Example: in DefaultViewMode an empty number gives "" = "" and
                            ' returns False; in any other mode Case Else returns True regardless
                            ' of the value.
                            If TeacherID_EmergencyContactTelNo = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_EmergencyContactEmail"
    ''' <summary>
    ''' Obtains the value of TeacherID_EmergencyContactEmail
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail As String
        Get
            ' Design mode short-circuits here, so the placeholder is returned even when a teacher
            ' lookup exists.
            If (Bootstrapper.IsDesignMode = True) Then Return "(EmergencyContactEmail Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' Returning Nothing keeps a missing teacher distinct from an empty email only for
            ' callers that test for Nothing; the visibility getter does not, since it compares
            ' with "".
            If l Is Nothing Then Return Nothing
            Return l.EmergencyContactEmail
        End Get
    End Property
#End Region

#Region "TeacherID_EmergencyContactEmail_Label"
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Only the key differs from the other label getters; the fallback text "Emergency
            ' Contact Email" applies when no override is reported.
            If Not UserGetLabelDsc("TeacherID_EmergencyContactEmail", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_EmergencyContactEmail_Visible"
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            ' The override check runs first, so user code can hide this field even in view modes
            ' where it would otherwise always show.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' The value getter is called here, so in design mode the placeholder
                            ' makes this return True and the field is visible in the designer.
                            If TeacherID_EmergencyContactEmail = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_Archive"

#Region "TeacherID_Archive_Label"
    ''' <summary>
    ''' Label for the teacher's archive flag, keyed "TeacherID_Archive" for overrides and "Archive"
    ''' in the language store.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TeacherID_Archive", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_Archive_Visible"
    ''' <summary>
    ''' Unlike the text fields, this rule never reads a value: with no user-code answer it returns
    ''' True in every view mode, DefaultViewMode included.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_Archive")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The inner Select has only Case Else, so ViewMode is evaluated but cannot
                    ' change the result; adding a mode-specific case here is where a view-mode
                    ' rule for this field would go.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    ' As elsewhere, an unrecognised CheckVisibilityEnum value hides the field.
                    Return False
            End Select

        End Get
    End Property
#End Region

#End Region


#Region "TeacherID_Title"
    ''' <summary>
    ''' Obtains the value of TeacherID_Title
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            ' The design-mode placeholder is longer than the attribute's MaxLength of 10; the
            ' getter returns it regardless, since the length is only declared on the attribute.
            If (Bootstrapper.IsDesignMode = True) Then Return "(Title Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' A null Title from a missing lookup compares equal to "" in TeacherID_Title_Visible,
            ' so the title hides in DefaultViewMode both when it is blank and when no teacher is
            ' linked.
            If l Is Nothing Then Return Nothing
            Return l.Title
        End Get
    End Property
#End Region

#Region "TeacherID_Title_Label"
    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' The override key "TeacherID_Title" differs from the language key "Title", so an
            ' override for this screen leaves the language entry for "Title" untouched.
            If Not UserGetLabelDsc("TeacherID_Title", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_Title_Visible"
    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            ' Hide or Show from user code ends the decision at once; the Title value is read only
            ' on the Notspecified and DefaultViewMode path.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_Title")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' Example: a teacher with Title "" in DefaultViewMode gives False; the
                            ' same teacher in any other view mode gives True.
                            If TeacherID_Title = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_FirstName"
    ''' <summary>
    ''' Obtains the value of TeacherID_FirstName
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            ' Each read goes through TeacherID_TeacherLK, so a change to the linked teacher is
            ' reflected on the next read without any stored copy to refresh.
            If (Bootstrapper.IsDesignMode = True) Then Return "(FirstName Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' Nothing here, rather than "", lets a caller distinguish a missing teacher from a
            ' blank first name, though the visibility getter treats both as empty.
            If l Is Nothing Then Return Nothing
            Return l.FirstName
        End Get
    End Property
#End Region

#Region "TeacherID_FirstName_Label"
    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Override first, then the language store with key "FirstName" and default text "First
            ' Name".
            If Not UserGetLabelDsc("TeacherID_FirstName", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_FirstName_Visible"
    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            ' The same key string must be used by any user code that wants to hide or show the
            ' first name; a key that does not match leaves the answer at whatever
            ' UserCodeCheckVisibility returns for unknown names.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_FirstName")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' The first name is hidden in DefaultViewMode only when it compares
                            ' equal to "", so a value of a single space still counts as filled and
                            ' shows the field.
                            If TeacherID_FirstName = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_LastName"
    ''' <summary>
    ''' Obtains the value of TeacherID_LastName
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            ' Same design-mode placeholder pattern; the text is non-empty, so the last name is
            ' shown in the designer in every view mode.
            If (Bootstrapper.IsDesignMode = True) Then Return "(LastName Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' Without a teacher lookup the last name is Nothing, which the visibility rule treats
            ' as empty.
            If l Is Nothing Then Return Nothing
            Return l.LastName
        End Get
    End Property
#End Region

#Region "TeacherID_LastName_Label"
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' The language key "LastName" and the default "Last Name" apply only when no override
            ' is reported.
            If Not UserGetLabelDsc("TeacherID_LastName", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_LastName_Visible"
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            ' Visibility keyed by "TeacherID_LastName", the same name the label getter passes to
            ' its override hook.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_LastName")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' In DefaultViewMode the last name shows only when it is neither
                            ' Nothing nor "".
                            If TeacherID_LastName = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_Email"
    ''' <summary>
    ''' Obtains the value of TeacherID_Email
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            ' The attribute ties this property to the Email column of tblContact with a MaxLength
            ' of 100; the getter itself reads the value from the teacher lookup, not from that
            ' table directly.
            If (Bootstrapper.IsDesignMode = True) Then Return "(Email Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' A missing lookup returns Nothing; callers binding the email should allow for a null
            ' string.
            If l Is Nothing Then Return Nothing
            Return l.Email
        End Get
    End Property
#End Region

#Region "TeacherID_Email_Label"
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Override key "TeacherID_Email", language key "Email"; the default text matches the
            ' key.
            If Not UserGetLabelDsc("TeacherID_Email", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_Email_Visible"
    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            ' User code decides first; only Notspecified reaches the view-mode rule below.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_Email")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' Example: with Email "" in DefaultViewMode this returns False; with
                            ' any non-empty address it returns True.
                            If TeacherID_Email = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_WorkEmail"
    ''' <summary>
    ''' Obtains the value of TeacherID_WorkEmail
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            ' The work email is read from its own lookup member, separate from Email, so each can
            ' be empty independently and each has its own visibility result.
            If (Bootstrapper.IsDesignMode = True) Then Return "(WorkEmail Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' A null work email from a missing lookup hides the field in DefaultViewMode, as for
            ' the other text fields.
            If l Is Nothing Then Return Nothing
            Return l.WorkEmail
        End Get
    End Property
#End Region

#Region "TeacherID_WorkEmail_Label"
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' The language key "WorkEmail" and the default "Work Email" are used only on the
            ' fallback path.
            If Not UserGetLabelDsc("TeacherID_WorkEmail", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_WorkEmail_Visible"
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            ' Keyed "TeacherID_WorkEmail", matching the label's override key for this field.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_WorkEmail")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' An empty work email in DefaultViewMode hides this field, even when
                            ' Email holds a value.
                            If TeacherID_WorkEmail = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_Mobile1"
    ''' <summary>
    ''' Obtains the value of TeacherID_Mobile1
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            ' The placeholder includes the column name, so in the designer each field shows
            ' distinct text.
            If (Bootstrapper.IsDesignMode = True) Then Return "(Mobile1 Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' Nothing is returned as a null string, which compares equal to "" in the visibility
            ' rule.
            If l Is Nothing Then Return Nothing
            Return l.Mobile1
        End Get
    End Property
#End Region

#Region "TeacherID_Mobile1_Label"
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Override key "TeacherID_Mobile1"; the fallback uses key "Mobile1" with default text
            ' "Mobile 1".
            If Not UserGetLabelDsc("TeacherID_Mobile1", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_Mobile1_Visible"
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            ' Visibility for the first mobile number follows the same override-then-mode order as
            ' the other contact fields.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_Mobile1")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' In DefaultViewMode an empty or Nothing Mobile1 hides the field; in
                            ' every other view mode it is shown.
                            If TeacherID_Mobile1 = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_AddressLine1"
    ''' <summary>
    ''' Obtains the value of TeacherID_AddressLine1
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            ' The address lines are read separately from the lookup, so each has its own empty
            ' test and may be hidden or shown on its own.
            If (Bootstrapper.IsDesignMode = True) Then Return "(AddressLine1 Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' No teacher lookup gives Nothing, hiding this line in DefaultViewMode.
            If l Is Nothing Then Return Nothing
            Return l.AddressLine1
        End Get
    End Property
#End Region

#Region "TeacherID_AddressLine1_Label"
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TeacherID_AddressLine1", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_AddressLine1_Visible"
    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            ' Keyed "TeacherID_AddressLine1" for the user-code visibility hook.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_AddressLine1")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' Example: AddressLine1 "" in DefaultViewMode returns False, and
                            ' AddressLine2 is tested separately by its own getter.
                            If TeacherID_AddressLine1 = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_AddressLine2"
    ''' <summary>
    ''' Obtains the value of TeacherID_AddressLine2
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            ' Same design-mode placeholder and lookup read as AddressLine1, but for the second
            ' line.
            If (Bootstrapper.IsDesignMode = True) Then Return "(AddressLine2 Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' A missing lookup gives Nothing for the second line as well, so both address lines
            ' hide together in DefaultViewMode in that case.
            If l Is Nothing Then Return Nothing
            Return l.AddressLine2
        End Get
    End Property
#End Region

#Region "TeacherID_AddressLine2_Label"
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Override key "TeacherID_AddressLine2", language key "AddressLine2".
            If Not UserGetLabelDsc("TeacherID_AddressLine2", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_AddressLine2_Visible"
    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            ' User code can force the second address line to show even when empty, since Show is
            ' honoured before any value test.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_AddressLine2")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' A filled AddressLine1 with an empty AddressLine2 shows only the
                            ' first line in DefaultViewMode.
                            If TeacherID_AddressLine2 = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_Town"
    ''' <summary>
    ''' Obtains the value of TeacherID_Town
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            ' Town is read from the teacher lookup on each access, like every other value here.
            If (Bootstrapper.IsDesignMode = True) Then Return "(Town Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' Nothing on a missing lookup; the visibility rule treats it as empty.
            If l Is Nothing Then Return Nothing
            Return l.Town
        End Get
    End Property
#End Region

#Region "TeacherID_Town_Label"
    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' The language key "Town" matches the default text "Town"; an override keyed
            ' "TeacherID_Town" takes precedence.
            If Not UserGetLabelDsc("TeacherID_Town", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_Town_Visible"
    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            ' Visibility for the town goes through the same user-code hook as its label.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_Town")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' In DefaultViewMode the town hides when it compares equal to "",
                            ' which includes Nothing.
                            If TeacherID_Town = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_County"
    ''' <summary>
    ''' Obtains the value of TeacherID_County
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            ' The placeholder string in design mode keeps County visible in the designer under
            ' DefaultViewMode.
            If (Bootstrapper.IsDesignMode = True) Then Return "(County Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' Without a teacher lookup the county is Nothing and hides in DefaultViewMode.
            If l Is Nothing Then Return Nothing
            Return l.County
        End Get
    End Property
#End Region

#Region "TeacherID_County_Label"
    Public ReadOnly Property TeacherID_County_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Override first, then key "County" with default text "County".
            If Not UserGetLabelDsc("TeacherID_County", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_County_Visible"
    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            ' Keyed "TeacherID_County" for the override.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_County")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' Example: County "" in DefaultViewMode returns False; in another view
                            ' mode Case Else returns True.
                            If TeacherID_County = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_PostCode"
    ''' <summary>
    ''' Obtains the value of TeacherID_PostCode
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            ' The attribute declares a MaxLength of 10 for the post code; this getter passes the
            ' lookup's text through without trimming or checking.
            If (Bootstrapper.IsDesignMode = True) Then Return "(PostCode Value)"
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' A missing lookup yields Nothing for the post code.
            If l Is Nothing Then Return Nothing
            Return l.PostCode
        End Get
    End Property
#End Region

#Region "TeacherID_PostCode_Label"
    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' The fallback label is "Post Code", under the language key "PostCode".
            If Not UserGetLabelDsc("TeacherID_PostCode", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_PostCode_Visible"
    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            ' The post code's visibility first goes through the user-code hook keyed
            ' "TeacherID_PostCode".
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_PostCode")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' The post code hides in DefaultViewMode when empty or Nothing.
                            If TeacherID_PostCode = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_ZendevioContactID"
    ''' <summary>
    ''' Obtains the value of TeacherID_ZendevioContactID
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a Guid parsed from a constant string rather than Nothing, so the
            ' property has a value in the designer and the paired visibility getter shows the
            ' field there.
            If (Bootstrapper.IsDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' The property type is Guid?, so Return Nothing here gives a Guid? with no value,
            ' which the visibility getter detects with Is Nothing.
            If l Is Nothing Then Return Nothing
            Return l.ZendevioContactID
        End Get
    End Property
#End Region

#Region "TeacherID_ZendevioContactID_Label"
    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Only when no override is returned does the language string for
            ' "ZendevioContactID" apply.
            If Not UserGetLabelDsc("TeacherID_ZendevioContactID", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_ZendevioContactID_Visible"
    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            ' Same override-then-mode order as the text fields; only the emptiness test below
            ' differs, because the value is a nullable Guid.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_ZendevioContactID")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' ZendevioContactID is a nullable Guid, so emptiness is tested
                            ' with Is Nothing rather than against ""; a missing lookup hides
                            ' the field in DefaultViewMode.
                            If TeacherID_ZendevioContactID Is Nothing Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID_BlockAllCommunication"
    ''' <summary>
    ''' Obtains the value of TeacherID_BlockAllCommunication
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            ' In design mode the flag reads False, with no placeholder, since a Boolean cannot
            ' carry placeholder text.
            If (Bootstrapper.IsDesignMode = True) Then Return False
            Dim l As LKTeacherViewModel = TeacherID_TeacherLK
            ' In a Boolean property, Return Nothing yields False, so a missing teacher lookup
            ' reads the same as a stored False and callers cannot tell the two apart from this
            ' property.
            If l Is Nothing Then Return Nothing
            Return l.BlockAllCommunication
        End Get
    End Property
#End Region

#Region "TeacherID_BlockAllCommunication_Label"
    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Override key "TeacherID_BlockAllCommunication"; the default text "Block All
            ' Communication" is used only when no override is reported.
            If Not UserGetLabelDsc("TeacherID_BlockAllCommunication", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherID_BlockAllCommunication_Visible"
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            ' A Boolean has no empty state, so after the user-code check this field is shown in
            ' every view mode.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so ViewMode never changes the result
                    ' for this flag.
                    Select Case ViewMode

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

    'Field Name:	            TeacherContractDsc
    'DataType:	                String
    'IsPrimaryKey:	            False
    'IsForeignKey:	            False
    'MaxLength:	                50
    'IsNullable:	            False
    'Editor Type:	            VSString
    'DefaultValue:	            ""

#Region "TeacherContract_TeacherContractDsc"
    ''' <summary>
    ''' Obtains the value of TeacherContract_TeacherContractDsc
    ''' </summary>
    <VSEditor("tblTeachingContract", "TeacherContractDsc", MaxLength:=50)>
    Public ReadOnly Property TeacherContract_TeacherContractDsc As String
        Get
            ' Contract fields come from a second lookup, TeacherContract_TeacherContractLK,
            ' independent of the teacher lookup, so the contract group and the teacher group can
            ' each be present or absent on their own.
            If (Bootstrapper.IsDesignMode = True) Then Return "(TeacherContractDsc Value)"
            ' Read once into a local, as with the teacher lookup, so the null check and the member
            ' read use the same contract instance.
            Dim l As LKTeacherContractViewModel = TeacherContract_TeacherContractLK
            ' A missing contract lookup gives a null description, which hides it in
            ' DefaultViewMode.
            If l Is Nothing Then Return Nothing
            Return l.TeacherContractDsc
        End Get
    End Property
#End Region

#Region "TeacherContract_TeacherContractDsc_Label"
    Public ReadOnly Property TeacherContract_TeacherContractDsc_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' The override key carries the "TeacherContract_" prefix, while the language key
            ' "TeacherContractDsc" falls back to the text "Teacher Contract".
            If Not UserGetLabelDsc("TeacherContract_TeacherContractDsc", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherContractDsc", "Teacher Contract")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherContract_TeacherContractDsc_Visible"
    Public ReadOnly Property TeacherContract_TeacherContractDsc_Visible As Boolean
        Get
            ' Visibility for the contract description goes through the user-code hook first, keyed
            ' by its prefixed name.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherContract_TeacherContractDsc")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.DefaultViewMode
                            ' In DefaultViewMode the description shows only when it is neither
                            ' Nothing nor "".
                            If TeacherContract_TeacherContractDsc = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

    'Field Name:	            TeacherID
    'DataType:	                Guid
    'IsPrimaryKey:	            False
    'IsForeignKey:	            True
    'MaxLength:	                0
    'IsNullable:	            False
    'Editor Type:	            VSString
    'DefaultValue:	            Guid.Parse("00000000-0000-0000-0000-000000000000")

#Region "TeacherContract_TeacherID"
    ''' <summary>
    ''' Obtains the value of TeacherContract_TeacherID
    ''' </summary>
    <VSEditor("tblTeacherContract", "TeacherID")>
    Public ReadOnly Property TeacherContract_TeacherID As Guid
        Get
            ' Design mode returns a Guid parsed from a constant string, so the designer gets a
            ' value without a contract lookup.
            If (Bootstrapper.IsDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As LKTeacherContractViewModel = TeacherContract_TeacherContractLK
            ' The type is a non-nullable Guid, so Return Nothing yields the Guid type's default
            ' value, not a null; callers cannot use Is Nothing to detect a missing contract here.
            If l Is Nothing Then Return Nothing
            Return l.TeacherID
        End Get
    End Property
#End Region

#Region "TeacherContract_TeacherID_Label"
    Public ReadOnly Property TeacherContract_TeacherID_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' The language key "TeacherID" has default text "Teacher ID"; the override key
            ' "TeacherContract_TeacherID" is distinct from the keys used for the teacher fields
            ' above.
            If Not UserGetLabelDsc("TeacherContract_TeacherID", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherContract_TeacherID_Visible"
    Public ReadOnly Property TeacherContract_TeacherID_Visible As Boolean
        Get
            ' After the user-code check this field is shown in every view mode, since no emptiness
            ' test applies to a non-nullable Guid here.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherContract_TeacherID")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else exists, so any ViewMode value, DefaultViewMode included,
                    ' returns True.
                    Select Case ViewMode

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

    'Field Name:	            PrimaryContract
    'DataType:	                Boolean
    'IsPrimaryKey:	            False
    'IsForeignKey:	            False
    'MaxLength:	                0
    'IsNullable:	            False
    'Editor Type:	            VSCheckbox
    'DefaultValue:	            False

#Region "TeacherContract_PrimaryContract"
    ''' <summary>
    ''' Obtains the value of TeacherContract_PrimaryContract
    ''' </summary>
    <VSEditor("tblTeacherContract", "PrimaryContract")>
    Public ReadOnly Property TeacherContract_PrimaryContract As Boolean
        Get
            ' In design mode the primary-contract flag reads False.
            If (Bootstrapper.IsDesignMode = True) Then Return False
            Dim l As LKTeacherContractViewModel = TeacherContract_TeacherContractLK
            ' Return Nothing in a Boolean property gives False, so a missing contract lookup reads
            ' as not primary.
            If l Is Nothing Then Return Nothing
            Return l.PrimaryContract
        End Get
    End Property
#End Region

#Region "TeacherContract_PrimaryContract_Label"
    Public ReadOnly Property TeacherContract_PrimaryContract_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Override key "TeacherContract_PrimaryContract", language key "PrimaryContract", with
            ' default text "Primary Contract".
            If Not UserGetLabelDsc("TeacherContract_PrimaryContract", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("PrimaryContract", "Primary Contract")
            End If

            Return LabelDsc
        End Get
    End Property
#End Region

#Region "TeacherContract_PrimaryContract_Visible"
    Public ReadOnly Property TeacherContract_PrimaryContract_Visible As Boolean
        Get
            ' The flag is shown in every view mode unless user code answers Hide or an unhandled
            ' enum value.
            Dim UserCodeCheck As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherContract_PrimaryContract")
            Select Case UserCodeCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is evaluated but has no effect, as only Case Else is present.
                    Select Case ViewMode

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

    'Field Name:	            TeachingContract
    'DataType:	                Guid
    'IsPrimaryKey:	            False
    'IsForeignKey:	            True
    'MaxLength:	                0
    'IsNullable:	            False
    'Editor Type:	            VSString
    'DefaultValue:	            Guid.Parse("00000000-0000-0000-0000-000000000000")

#Region "TeacherContract_TeachingContract"
    ''' <summary>
    ''' Obtains the value of TeacherContract_TeachingContract
    ''' </summary>
    <VSEditor("tblTeacherContract", "TeachingContract")>
    Public ReadOnly Property TeacherContract_TeachingContract As Guid
        Get
            ' Design mode returns a parsed constant Guid, matching the pattern of the other Guid
            ' fields.
            If (Bootstrapper.IsDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As LKTeacherContractViewModel = TeacherContract_TeacherContractLK
            ' As for TeacherContract_TeacherID, a missing lookup yields the Guid type's default
            ' value rather than a null.
            If l Is Nothing Then Return Nothing
            Return l.TeachingContract
        End Get
    End Property
#End Region

#Region "TeacherContract_TeachingContract_Label"
    Public ReadOnly Property TeacherContract_TeachingContract_Label As String
        Get
            'Allow the global label manager to set the label if specified
            Dim LabelDsc As String = ""
            ' Override key "TeacherContract_TeachingContract"; the language key "TeachingContract"
            ' falls back to "Teaching Contract".
            If Not UserGetLabelDsc("TeacherContract_TeachingContract", LabelDsc) Then
                'If no user code declared label then set default lablel
                LabelDsc = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")
            End If

            ' The label is returned as the override hook or the language store left it, with no
            ' further formatting.
            Return LabelDsc
        End Get
    End Property
#End Region

#End Region

#Region "Public methods"

#End Region

#Region "Private methods"

#End Region

End Class
