' Exposes fields of two looked-up teacher records, TeacherID_TeacherLK and Moderator_TeacherLK, as
' flat read-only properties on the view model, so bound controls can show them without navigating
' the lookup. Each field comes as a value property and most also have a _Label and a _Visible
' property; the three date fields add a _Formatted string. Every formatting getter and most
' visibility getters call the value getter, which reads the lookup again, so nothing is cached and
' each read reflects the current lookup and ViewMode. Per-field overrides come first from
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, keyed by the prefixed
' property name, and the built-in defaults apply only when those decline. In design mode the value
' getters return placeholders instead of touching the lookup.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Expose TeacherID Properties.  NB: TeacherID collides in this VM, so controls won't know context.  Therefore always use this _Oddity style naming"

    ''' <summary>
    ''' The attribute records table tblTeacher, column EmergencyContactTelNo and a maximum length of
    ''' 20. The getter enforces none of this and only returns what the lookup holds, with no setter
    ''' on the property.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo() As String
        Get
            ' In design mode the lookup is never read. The placeholder text is non-empty, so the
            ' Read-mode check in the matching _Visible getter shows the field on a design surface.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            ' The lookup is read once into a local so the null test and the field read use the
            ' same object.
            Dim parent = TeacherID_TeacherLK
            ' With no teacher looked up the result is Nothing rather than an exception, and every
            ' caller here treats that Nothing as empty.
            Return If(parent Is Nothing, Nothing, parent.EmergencyContactTelNo)
        End Get
    End Property

    ''' <summary>
    ''' The label is resolved in two steps. First the UserGetLabelDsc hook gets the prefixed key. If
    ''' it returns True, whatever it left in v is used as is. Otherwise the language string for the
    ''' bare column name is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label() As String
        Get
            ' v starts as an empty string, so a hook that returns True without writing v yields an
            ' empty label rather than Nothing.
            Dim v As String = ""
            ' The key keeps the TeacherID_ prefix, so an override aimed at this property cannot be
            ' confused with one for a same-named field elsewhere in the view model. The language
            ' lookup on the next line uses the bare name.
            If UserGetLabelDsc("TeacherID_EmergencyContactTelNo", v) = False Then
                v = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' Visibility is a small decision table. The hook's Hide or Show is final. Notspecified falls
    ''' back to ViewMode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible() As Boolean
        Get
            ' The hook is keyed by the prefixed property name, the same key the label hook uses.
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override, only Read mode depends on the value; every other ViewMode
                    ' shows the field even when it is empty.
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In VB a Nothing string compares equal to "", so a missing teacher
                            ' and an empty number both hide the field. For example, with no
                            ' teacher looked up the value is Nothing, Nothing = "" is True, and
                            ' the result is False; with "x" it is True.
                            Return If(TeacherID_EmergencyContactTelNo = "", False, True)
                        Case Else
                            Return True
                    End Select
                ' Any enum value outside Hide, Show and Notspecified falls through to hidden
                ' rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same table as the phone number (tblTeacher), with a 100-character limit for the email.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail() As String
        Get
            ' The non-empty placeholder keeps the field visible in Read mode at design time.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
            Dim parent = TeacherID_TeacherLK
            ' Nothing when no teacher is looked up, which the _Visible getter below treats as
            ' empty.
            Return If(parent Is Nothing, Nothing, parent.EmergencyContactEmail)
        End Get
    End Property

    ''' <summary>
    ''' Hook first with the key TeacherID_EmergencyContactEmail; if it declines, the language string
    ''' "EmergencyContactEmail" with "Emergency Contact Email" as default.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_EmergencyContactEmail", v) = False Then
                v = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible() As Boolean
        Get
            ' Same decision table as the phone number: Hide and Show are final, and any unknown
            ' value hides the field.
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In Read mode an email that is Nothing or "" hides the field; any
                            ' other text, even a single space, shows it.
                            Return If(TeacherID_EmergencyContactEmail = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Archive label follows the same hook-then-language order, with "Archive" as both the
    ''' language key and its default.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_Archive", v) = False Then
                v = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' Archive's visibility never reads a value, so it does not depend on whether a teacher is
    ''' looked up.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Under Notspecified both branches return True, so Archive is shown in Read mode
                ' as in every other mode. It is hidden only by Hide or an unknown enum value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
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
    ''' From here the attribute names table tblContact, yet the value is still read from the same
    ''' TeacherID_TeacherLK object as the tblTeacher fields above. Title is limited to 10
    ''' characters.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title() As String
        Get
            ' The placeholder is non-empty, so Title shows in Read mode at design time.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Dim parent = TeacherID_TeacherLK
            ' Nothing when no teacher is looked up.
            Return If(parent Is Nothing, Nothing, parent.Title)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_Title; the fallback uses "Title" as both language key and default text.
    ''' </summary>
    Public ReadOnly Property TeacherID_Title_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_Title", v) = False Then
                v = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_Title_Visible() As Boolean
        Get
            ' Hide and Show from the hook are final. Notspecified defers to ViewMode, and unknown
            ' values hide the field.
            Select Case UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' A Title that is Nothing or "" hides the field only in Read mode; in
                            ' other modes it stays visible.
                            Return If(TeacherID_Title = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblContact column FirstName, at most 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Dim parent = TeacherID_TeacherLK
            ' Nothing when no teacher is looked up, so the Read-mode check below hides the field.
            Return If(parent Is Nothing, Nothing, parent.FirstName)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_FirstName; the fallback default text is "First Name".
    ''' </summary>
    Public ReadOnly Property TeacherID_FirstName_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_FirstName", v) = False Then
                v = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In Read mode a blank or missing first name hides the field; every
                            ' other ViewMode shows it.
                            Return If(TeacherID_FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblContact column LastName, at most 30 characters, the same limit as FirstName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.LastName)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_LastName; the fallback default text is "Last Name".
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_LastName", v) = False Then
                v = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' A Nothing or empty last name hides the field in Read mode only.
                            Return If(TeacherID_LastName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The personal Email maps to tblContact with a 100-character limit, as EmergencyContactEmail
    ''' does in tblTeacher. It is a separate column from it and from WorkEmail.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.Email)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_Email; the fallback uses "Email" as both key and default.
    ''' </summary>
    Public ReadOnly Property TeacherID_Email_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_Email", v) = False Then
                v = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In Read mode the field shows only when the email holds text.
                            Return If(TeacherID_Email = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblContact column WorkEmail, limit 100. It is read from the same teacher lookup as Email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.WorkEmail)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_WorkEmail; the fallback default text is "Work Email".
    ''' </summary>
    Public ReadOnly Property TeacherID_WorkEmail_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_WorkEmail", v) = False Then
                v = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' Hidden in Read mode when WorkEmail is Nothing or "".
                            Return If(TeacherID_WorkEmail = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblContact column Mobile1, limit 20, the same length as the emergency contact number.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.Mobile1)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_Mobile1; the fallback default text is "Mobile 1".
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_Mobile1", v) = False Then
                v = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' A missing or blank Mobile1 hides the field in Read mode only.
                            Return If(TeacherID_Mobile1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblContact column AddressLine1, limit 50. The address fields below share this 50-character
    ''' limit, except PostCode.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.AddressLine1)
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine1", v) = False Then
                v = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            Return If(TeacherID_AddressLine1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblContact column AddressLine2, limit 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.AddressLine2)
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine2", v) = False Then
                v = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' Hidden in Read mode when AddressLine2 is Nothing or "", regardless
                            ' of the other address lines.
                            Return If(TeacherID_AddressLine2 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblContact column Town, limit 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.Town)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_Town; the fallback uses "Town" as both key and default.
    ''' </summary>
    Public ReadOnly Property TeacherID_Town_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_Town", v) = False Then
                v = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In Read mode a blank or missing town hides the field.
                            Return If(TeacherID_Town = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblContact column County, limit 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.County)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_County; the fallback uses "County" as both key and default.
    ''' </summary>
    Public ReadOnly Property TeacherID_County_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_County", v) = False Then
                v = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In Read mode a blank or missing county hides the field.
                            Return If(TeacherID_County = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblContact column PostCode, limit 10, the shortest of the address fields.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.PostCode)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_PostCode; the fallback default text is "Post Code".
    ''' </summary>
    Public ReadOnly Property TeacherID_PostCode_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_PostCode", v) = False Then
                v = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In Read mode a blank or missing post code hides the field.
                            Return If(TeacherID_PostCode = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid rather than a string, with no MaxLength on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim parent = TeacherID_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.ZendevioContactID)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_ZendevioContactID; the fallback default text is "Zendevio Contact ID".
    ''' </summary>
    Public ReadOnly Property TeacherID_ZendevioContactID_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_ZendevioContactID", v) = False Then
                v = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' For this Guid field, emptiness is tested with HasValue instead of
                            ' comparing to "". In Read mode the field shows only when the result
                            ' carries a Guid.
                            Return If(Not TeacherID_ZendevioContactID.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean, not nullable, so it always yields True or False and never Nothing.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication() As Boolean
        Get
            ' Design mode returns False, the same value as a missing teacher.
            If Bootstrapper.IsDesignMode Then Return False
            Dim parent = TeacherID_TeacherLK
            ' False stands in for a missing teacher, so through this property a view cannot tell
            ' "no teacher looked up" from "communication not blocked".
            Return If(parent Is Nothing, False, parent.BlockAllCommunication)
        End Get
    End Property

    ''' <summary>
    ''' Hook key TeacherID_BlockAllCommunication; the fallback default text is "Block All
    ''' Communication".
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("TeacherID_BlockAllCommunication", v) = False Then
                v = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' As with Archive, this getter never reads the value. A False flag does not hide the field in
    ''' Read mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the Update branch and every other mode both return True,
                    ' so only Hide or an unknown enum value hides the field.
                    Select Case ViewMode
                        Case CRUDEnum.Update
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
    ''' From here properties read Moderator_TeacherLK, a second teacher lookup, and carry the
    ''' Moderator_ prefix. That keeps them apart from the TeacherID_ properties and their hook keys.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property Moderator_DateStarted() As System.Nullable(Of Date)
        Get
            ' The design-time date gives _Formatted something to render. Under an English UI
            ' culture it shows as "01-Jan-00".
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim parent = Moderator_TeacherLK
            ' The result is read from the moderator lookup, not the TeacherID one.
            Return If(parent Is Nothing, Nothing, parent.DateStarted)
        End Get
    End Property

    ''' <summary>
    ''' Returns the UserGetFormattedValue result if the hook returns True. Otherwise it formats the
    ''' date as day, abbreviated month and two-digit year. With no date it returns "", never
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Moderator_DateStarted_Formatted() As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("Moderator_DateStarted", v) = False Then
                If Me.Moderator_DateStarted.HasValue Then
                    ' The format uses CurrentUICulture, so the month abbreviation follows the UI
                    ' language. For example, 15 March 2021 becomes "15-Mar-21" under an English UI
                    ' culture. The nullable is boxed as its Date, so the custom format applies.
                    v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Moderator_DateStarted)
                End If
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' Hook key Moderator_DateStarted; the fallback default text is "Date Started".
    ''' </summary>
    Public ReadOnly Property Moderator_DateStarted_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Moderator_DateStarted", v) = False Then
                v = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property Moderator_DateStarted_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' For dates, Read mode tests HasValue: a start date shows the field,
                            ' no date hides it.
                            Return If(Not Moderator_DateStarted.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same table and pattern as DateStarted, reading DateFinished from the moderator lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property Moderator_DateFinished() As System.Nullable(Of Date)
        Get
            ' Same design-time placeholder date as DateStarted.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim parent = Moderator_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.DateFinished)
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then dd-MMM-yy in the UI culture; "" when there is no finish date.
    ''' </summary>
    Public ReadOnly Property Moderator_DateFinished_Formatted() As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("Moderator_DateFinished", v) = False Then
                If Me.Moderator_DateFinished.HasValue Then
                    v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Moderator_DateFinished)
                End If
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' Hook key Moderator_DateFinished; the fallback default text is "Date Finished".
    ''' </summary>
    Public ReadOnly Property Moderator_DateFinished_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Moderator_DateFinished", v) = False Then
                v = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property Moderator_DateFinished_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In Read mode a missing finish date hides the field; other modes show
                            ' it empty.
                            Return If(Not Moderator_DateFinished.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' tblTeacher column PayReference, limit 20, read from the moderator lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property Moderator_PayReference() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"
            Dim parent = Moderator_TeacherLK
            ' Nothing when no moderator is looked up.
            Return If(parent Is Nothing, Nothing, parent.PayReference)
        End Get
    End Property

    ''' <summary>
    ''' Hook key Moderator_PayReference; the fallback default text is "Pay Reference".
    ''' </summary>
    Public ReadOnly Property Moderator_PayReference_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Moderator_PayReference", v) = False Then
                v = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property Moderator_PayReference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In Read mode a Nothing or empty pay reference hides the field.
                            Return If(Moderator_PayReference = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable date from tblTeacher, formatted and shown like the other moderator dates.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property Moderator_DOB() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim parent = Moderator_TeacherLK
            Return If(parent Is Nothing, Nothing, parent.DOB)
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then dd-MMM-yy in the UI culture. The two-digit year drops the century, so a
    ''' birth year such as 1975 shows as "75".
    ''' </summary>
    Public ReadOnly Property Moderator_DOB_Formatted() As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("Moderator_DOB", v) = False Then
                If Me.Moderator_DOB.HasValue Then
                    v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Moderator_DOB)
                End If
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' Hook key Moderator_DOB; the fallback uses "DOB" as both key and default.
    ''' </summary>
    Public ReadOnly Property Moderator_DOB_Label() As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Moderator_DOB", v) = False Then
                v = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property Moderator_DOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CRUDEnum.Read
                            ' In Read mode the field shows only when a date of birth is present.
                            Return If(Not Moderator_DOB.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean like BlockAllCommunication, with no label or visibility property beside it.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property Moderator_QualifiedTeacher() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim parent = Moderator_TeacherLK
            ' False covers both "no moderator looked up" and "flag not set".
            Return If(parent Is Nothing, False, parent.QualifiedTeacher)
        End Get
    End Property

#End Region

End Class
