' Exposes the teacher's line manager as read-only bound properties, each contact field coming as a
' trio of value, label and visibility flag. Values are read through LineManager_TeacherLK. Labels
' first try a user-defined text from UserGetLabelDsc and fall back to an XperiosLanguage entry.
' Visibility first takes an explicit Hide or Show from UserCodeCheckVisibility and otherwise
' applies a ViewMode rule that reads the matching value property. Activity-related collections and
' schedule/diary flags are forwarded from RootViewModel when it implements
' IActivityServiceViewModel; the remaining members describe the teacher as a Staff contact and
' supply group headers.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel
    Implements IActivityClientViewModel
    Implements IContactTypeViewModel


#Region "View Properties/Commands"


#Region "Proxy Accessoror"

    ''' <summary>
    ''' Resolves the label in two stages. UserGetLabelDsc is asked first with the key
    ''' "LineManager_PLINotes"; when it returns True, the text it wrote into ResultLabelText is
    ''' used. Otherwise XperiosLanguage supplies the "PLINotes" entry, with "PLINotes" as the
    ''' default text. Every _Label property in the proxy region follows this same lookup with its
    ''' own pair of keys.
    ''' </summary>
    Public ReadOnly Property LineManager_PLINotes_Label As String
        Get
            ' Starts empty and is filled by UserGetLabelDsc through its second argument; its
            ' content is returned only when that call reports success.
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_PLINotes", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Decides visibility from two sources in order. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright, whatever the value. Only Notspecified falls through
    ''' to the ViewMode rule below.
    ''' </summary>
    Public ReadOnly Property LineManager_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, Edit mode shows the field only when it holds a value,
                    ' and every other view mode shows it unconditionally.
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            ' In Visual Basic a Nothing string compares equal to "", so a missing
                            ' line manager and an empty note both hide the field here.
                            If LineManager_PLINotes = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

                ' Reached for any CheckVisibilityEnum value other than the three handled above, so
                ' an unrecognised setting hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names column EmergencyContactName of tblTeacher with a maximum length of 100;
    ''' the three emergency-contact fields name tblTeacher, while the personal and address fields
    ''' further down name tblContact.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property LineManager_EmergencyContactName As String
        Get
            ' At design time a fixed placeholder is returned without touching
            ' LineManager_TeacherLK; being non-empty, it also makes the Visible check show the
            ' field in Edit mode.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
            ' The null-conditional access yields Nothing when LineManager_TeacherLK is Nothing, so
            ' this value and its Visible check must cope with a missing line manager.
            Return LineManager_TeacherLK?.EmergencyContactName
        End Get
    End Property
    ''' <summary>
    ''' User key LineManager_EmergencyContactName, language fallback EmergencyContactName with
    ''' default text "Emergency Contact Name".
    ''' </summary>
    Public ReadOnly Property LineManager_EmergencyContactName_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_EmergencyContactName", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Example: with Notspecified, ViewMode Edit and no line manager loaded, the value is Nothing,
    ''' which equals "", so False is returned; the same data in any other mode gives True, and a
    ''' Show setting gives True in both.
    ''' </summary>
    Public ReadOnly Property LineManager_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_EmergencyContactName = "" Then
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
    ''' Telephone number of the line manager's emergency contact, from tblTeacher with at most 20
    ''' characters; Nothing without a line manager.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property LineManager_EmergencyContactTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            Return LineManager_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property
    ''' <summary>
    ''' User key LineManager_EmergencyContactTelNo, fallback default "Emergency Contact Tel No".
    ''' </summary>
    Public ReadOnly Property LineManager_EmergencyContactTelNo_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_EmergencyContactTelNo", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified in Edit mode an empty number hides the field; an explicit Hide or Show
    ''' overrides that regardless of the value.
    ''' </summary>
    Public ReadOnly Property LineManager_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_EmergencyContactTelNo = "" Then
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
    ''' Emergency contact email, tblTeacher with at most 100 characters; design mode returns
    ''' placeholder text instead of reading the line manager.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property LineManager_EmergencyContactEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
            Return LineManager_TeacherLK?.EmergencyContactEmail
        End Get
    End Property
    Public ReadOnly Property LineManager_EmergencyContactEmail_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_EmergencyContactEmail", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same three-way rule; in Edit mode a missing or empty email hides the row.
    ''' </summary>
    Public ReadOnly Property LineManager_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_EmergencyContactEmail = "" Then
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
    ''' User key LineManager_Archive, fallback key and default text both "Archive".
    ''' </summary>
    Public ReadOnly Property LineManager_Archive_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_Archive", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the text fields there is no value test: under Notspecified both the Edit branch and
    ''' every other mode return True, so only an explicit Hide or an unrecognised setting makes it
    ''' invisible.
    ''' </summary>
    Public ReadOnly Property LineManager_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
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
    ''' Title of the line manager, tblContact with at most 10 characters; like every value here it
    ''' is Nothing when LineManager_TeacherLK is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property LineManager_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return LineManager_TeacherLK?.Title
        End Get
    End Property
    Public ReadOnly Property LineManager_Title_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_Title", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Example: a line manager whose Title is "" with Notspecified gives False in Edit mode and
    ''' True in View or any other mode; a Hide setting gives False in every mode.
    ''' </summary>
    Public ReadOnly Property LineManager_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_Title = "" Then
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
    ''' First name, tblContact with at most 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property LineManager_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return LineManager_TeacherLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property LineManager_FirstName_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_FirstName", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads LineManager_FirstName for the Edit-mode test, so the design-time placeholder keeps it
    ''' visible in the designer.
    ''' </summary>
    Public ReadOnly Property LineManager_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_FirstName = "" Then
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
    ''' Last name, tblContact with at most 30 characters, the same limit as the first name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property LineManager_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return LineManager_TeacherLK?.LastName
        End Get
    End Property
    Public ReadOnly Property LineManager_LastName_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_LastName", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared rule: an explicit Hide or Show first, then in Edit mode shown only with a non-empty
    ''' last name.
    ''' </summary>
    Public ReadOnly Property LineManager_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_LastName = "" Then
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
    ''' Email column of tblContact, at most 100 characters; it is separate from WorkEmail below, and
    ''' each has its own visibility.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property LineManager_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return LineManager_TeacherLK?.Email
        End Get
    End Property
    Public ReadOnly Property LineManager_Email_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_Email", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Edit mode when LineManager_Email is Nothing or "", otherwise governed by the
    ''' shared Hide/Show/ViewMode rule.
    ''' </summary>
    Public ReadOnly Property LineManager_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_Email = "" Then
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
    ''' Work email, tblContact with at most 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property LineManager_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return LineManager_TeacherLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property LineManager_WorkEmail_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_WorkEmail", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Edit-mode visibility depends only on LineManager_WorkEmail, so a manager with just a private
    ''' Email still hides this row.
    ''' </summary>
    Public ReadOnly Property LineManager_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_WorkEmail = "" Then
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
    ''' First mobile number, tblContact with at most 20 characters, matching the emergency telephone
    ''' limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property LineManager_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return LineManager_TeacherLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property LineManager_Mobile1_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_Mobile1", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Edit mode without a mobile number unless UserCodeCheckVisibility returns Show.
    ''' </summary>
    Public ReadOnly Property LineManager_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_Mobile1 = "" Then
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
    ''' First address line, tblContact with at most 50 characters; both address lines, Town and
    ''' County share that 50 limit, while PostCode allows 10.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property LineManager_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return LineManager_TeacherLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property LineManager_AddressLine1_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_AddressLine1", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Each address part is judged on its own value, so a partial address shows only its filled
    ''' lines in Edit mode.
    ''' </summary>
    Public ReadOnly Property LineManager_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_AddressLine1 = "" Then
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
    ''' Second address line, at most 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property LineManager_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return LineManager_TeacherLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property LineManager_AddressLine2_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_AddressLine2", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
        End Get
    End Property
    ''' <summary>
    ''' An empty second line, a common case, hides this row in Edit mode while AddressLine1 may
    ''' still show.
    ''' </summary>
    Public ReadOnly Property LineManager_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_AddressLine2 = "" Then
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
    ''' Town, tblContact with at most 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property LineManager_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return LineManager_TeacherLK?.Town
        End Get
    End Property
    Public ReadOnly Property LineManager_Town_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_Town", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared rule driven by LineManager_Town.
    ''' </summary>
    Public ReadOnly Property LineManager_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_Town = "" Then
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
    ''' County, tblContact with at most 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property LineManager_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return LineManager_TeacherLK?.County
        End Get
    End Property
    Public ReadOnly Property LineManager_County_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_County", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared rule driven by LineManager_County.
    ''' </summary>
    Public ReadOnly Property LineManager_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_County = "" Then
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
    ''' Post code, tblContact with at most 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property LineManager_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return LineManager_TeacherLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property LineManager_PostCode_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_PostCode", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared rule driven by LineManager_PostCode.
    ''' </summary>
    Public ReadOnly Property LineManager_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            If LineManager_PostCode = "" Then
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
    ''' Unlike the string fields the value is a nullable Guid, so its Visible check tests for
    ''' Nothing instead of comparing with "".
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property LineManager_ZendevioContactID As Guid?
        Get
            ' In design mode a fixed Guid is returned instead of reading the line manager, so the
            ' value is never Nothing and LineManager_ZendevioContactID_Visible shows the field in
            ' Edit mode at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing both when no line manager is loaded and when the manager has no ID stored.
            Return LineManager_TeacherLK?.ZendevioContactID
        End Get
    End Property
    ''' <summary>
    ''' User key LineManager_ZendevioContactID, fallback default "Zendevio Contact ID".
    ''' </summary>
    Public ReadOnly Property LineManager_ZendevioContactID_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_ZendevioContactID", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
        End Get
    End Property
    Public ReadOnly Property LineManager_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit

                            ' A Guid? cannot be compared with "", so presence is tested instead;
                            ' any stored Guid shows the field in Edit mode, whatever its value.
                            If LineManager_ZendevioContactID Is Nothing Then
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
    ''' A plain Boolean rather than a nullable one, so bindings always receive True or False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property LineManager_BlockAllCommunication As Boolean
        Get
            ' Design mode returns False here, not a placeholder, because the flag has no text
            ' form.
            If Bootstrapper.IsDesignMode Then Return False
            ' If(...) turns the Nothing from the null-conditional read into False, so a missing
            ' line manager reports communication as not blocked.
            Return If(LineManager_TeacherLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property LineManager_BlockAllCommunication_Label As String
        Get
            Dim ResultLabelText As String = ""
            If UserGetLabelDsc("LineManager_BlockAllCommunication", ResultLabelText) Then
                Return ResultLabelText
            Else
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Like Archive, it is always shown under Notspecified, because a Boolean has no empty state to
    ''' test.
    ''' </summary>
    Public ReadOnly Property LineManager_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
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


#End Region


#Region "IActivityClientViewModel Implementation"

    ''' <summary>
    ''' Forwards to the root view model. When RootViewModel implements IActivityServiceViewModel,
    ''' its collection is returned. Otherwise, including when RootViewModel is Nothing (the ?.
    ''' yields Nothing and IsAssignableFrom then returns False), an error message naming this member
    ''' is shown and Nothing is returned, so callers must handle Nothing.
    ''' </summary>
    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
            Else
                DisplayErrorMessage("Ref to " & NameOf(ContactLedgerViewModelCollection), "Invalid reference to expected Parent Updateable View Model to Implement " & NameOf(IActivityClientViewModel), True)
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Interface member for IActivityClientViewModel, following the same forward-or-error path as
    ''' the other collections.
    ''' </summary>
    Public ReadOnly Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityClientViewModel.DiaryViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).DiaryViewModelCollection
            Else
                DisplayErrorMessage("Ref to " & NameOf(DiaryViewModelCollection), "Invalid reference to expected Parent Updateable View Model to Implement " & NameOf(IActivityClientViewModel), True)
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Interface member; same forward-or-error path through RootViewModel.
    ''' </summary>
    Public ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityClientViewModel.ContactActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to " & NameOf(ContactActivityViewModelCollection), "Invalid reference to expected Parent Updateable View Model to Implement " & NameOf(IActivityClientViewModel), True)
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same forwarding as above, for the activity plan collection.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
            Else
                DisplayErrorMessage("Ref to " & NameOf(ActivityPlanViewModelCollection), "Invalid reference to expected Parent Updateable View Model to Implement " & NameOf(IActivityClientViewModel), True)
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same forwarding, for pupil activities.
    ''' </summary>
    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to " & NameOf(PupilActivityViewModelCollection), "Invalid reference to expected Parent Updateable View Model to Implement " & NameOf(IActivityClientViewModel), True)
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same forwarding, for resource assignments.
    ''' </summary>
    Public ReadOnly Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ResourceAssignmentViewModelCollection
            Else
                DisplayErrorMessage("Ref to " & NameOf(ResourceAssignmentViewModelCollection), "Invalid reference to expected Parent Updateable View Model to Implement " & NameOf(IActivityClientViewModel), True)
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps this view model's parent flag onto the root's IsChildOnScheduleView. When the root
    ''' lacks the interface, False is returned after the error message, so reading the flag does not
    ''' leave it unset.
    ''' </summary>
    Public ReadOnly Property IsParentOnScheduleView As Boolean Implements IActivityClientViewModel.IsParentOnScheduleView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
            Else
                DisplayErrorMessage("Ref to " & NameOf(IsOnScheduleView), "Invalid reference to expected Parent Updateable View Model to Implement " & NameOf(IActivityClientViewModel), True)
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Diary counterpart of IsParentOnScheduleView, reading the root's IsChildOnDiaryView with the
    ''' same False fallback.
    ''' </summary>
    Public ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
            Else
                DisplayErrorMessage("Ref to " & NameOf(IsOnDiaryView), "Invalid reference to expected Parent Updateable View Model to Implement " & NameOf(IActivityClientViewModel), True)
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' True only while SelectedTabIndex is 2; it depends on this view model's own tab selection,
    ''' not on the root.
    ''' </summary>
    Public ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
        Get
            Return SelectedTabIndex = 2
        End Get
    End Property
    ''' <summary>
    ''' True only while SelectedTabIndex is 3, so at most one of IsOnScheduleView and IsOnDiaryView
    ''' is True at a time.
    ''' </summary>
    Public ReadOnly Property IsOnDiaryView As Boolean Implements IActivityClientViewModel.IsOnDiaryView
        Get
            Return SelectedTabIndex = 3
        End Get
    End Property
    ''' <summary>
    ''' Not routed through RootViewModel: it comes straight from this teacher's ContactViewModel,
    ''' with no type check or error message.
    ''' </summary>
    Public ReadOnly Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
        Get
            Return ContactViewModel.NonWorkingTimeViewModelCollection
        End Get
    End Property

#End Region


#Region "ContactTypeViewModel Implementation"

    ''' <summary>
    ''' Fixed to Staff whatever the data, so every TeacherViewModel reports itself as a staff
    ''' contact.
    ''' </summary>
    Public ReadOnly Property ContactCategory As XperiosEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return XperiosEnums.ContactCategoryEnum.Staff
        End Get
    End Property
    ''' <summary>
    ''' Built from the teacher's own ContactViewModel, not the line manager;
    ''' CoreFunctions.CombineNames receives title, first name and last name in that order.
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            Return CoreFunctions.CombineNames(ContactViewModel.Title, ContactViewModel.FirstName, ContactViewModel.LastName)
        End Get
    End Property

#End Region


#Region "UI Group Header Accessors"

    ''' <summary>
    ''' Group headers use XperiosLanguage alone, so unlike field labels they cannot be overridden
    ''' through UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property General_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("General_Header", "General")
        End Get
    End Property
    ''' <summary>
    ''' Language key ContractFinancial_Header, with the default text used when no entry exists.
    ''' </summary>
    Public ReadOnly Property ContractFinancial_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("ContractFinancial_Header", "Contract & Financial")
        End Get
    End Property

#End Region


End Class
