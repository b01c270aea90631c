' Exposes the creating and approving users' profile and contact details on the event view model as
' read-only, display-ready properties, reading each value from the CreatedBy_UserLK or
' ApprovedBy_UserLK lookup object on every get. Most fields come as a group of three: the value, a
' _Label that prefers a per-user label override and otherwise falls back to the language table,
' and a _Visible that applies the user-code visibility check before falling back to a view-mode
' rule. The properties share state: the two lookups, the ViewMode, and Bootstrapper.IsDesignMode,
' which switches every value getter to placeholder output. No call order is required, but reading
' before a lookup is set gives Nothing for text, False for flags, and an empty Guid? for the
' contact ID.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "CreatedBy"
    ''' <summary>
    ''' The attribute ties the property to the tblUser EmailSignature column with a MaxLength of
    ''' 10000 (the underscore is only a digit separator); this read-only getter never checks that
    ''' length itself.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10_000)>
    Public ReadOnly Property CreatedBy_EmailSignature As String
        Get
            ' In the designer, a fixed non-empty placeholder is returned instead, so no lookup
            ' needs to be loaded and the Edit-mode empty check below still shows the field.
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            ' The null-conditional gives Nothing when CreatedBy_UserLK is Nothing, so a missing
            ' creator never throws; nothing is cached, so each read goes back to the current
            ' lookup.
            Return CreatedBy_UserLK?.EmailSignature
        End Get
    End Property
    Public ReadOnly Property CreatedBy_EmailSignature_Label As String
        Get
            ' newLabel starts empty and is handed to UserGetLabelDsc; the Boolean that call
            ' returns decides whether its contents are used or replaced.
            Dim newLabel As String = ""
            ' The override key is the full property name with its CreatedBy_ prefix, so a label
            ' override here is separate from the ApprovedBy one; when the call returns True,
            ' newLabel is returned as it stands, even if still empty.
            If Me.UserGetLabelDsc("CreatedBy_EmailSignature", newLabel) = False Then
                ' The fallback key is the bare column name and is shared by both sections; the
                ' second argument is the English text used when the language table has no entry.
                newLabel = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_EmailSignature_Visible As Boolean
        Get
            ' Visibility is settled in order: an explicit Hide or Show from the user-code check
            ' wins outright, and only Notspecified falls through to the view-mode rule.
            Select Case Me.UserCodeCheckVisibility("CreatedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Edit mode hides an empty field; every other view mode shows it whatever
                    ' its value.
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB's string = treats Nothing as equal to "", so a missing lookup also
                        ' hides the field: in Edit mode with CreatedBy_UserLK Nothing, the value
                        ' is Nothing, Nothing = "" is True, and the result is False.
                        If CreatedBy_EmailSignature = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field, so an
                ' unexpected visibility result errs toward not showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' There is no MaxLength because the column maps to a Boolean.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property CreatedBy_LicenceAllocated As Boolean
        Get
            ' Returning Nothing from a Boolean getter yields False, so the designer shows an
            ' unticked value.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' The two-argument If unwraps the Boolean? produced by ?. and turns a missing lookup
            ' into False, so callers cannot tell "no creator" from "not allocated".
            Return If(CreatedBy_UserLK?.LicenceAllocated, False)
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LicenceAllocated_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_LicenceAllocated", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
        Get
            ' A flag has no empty state to test, so Notspecified never depends on the value here.
            Select Case Me.UserCodeCheckVisibility("CreatedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has only Case Else, so every view mode, Edit included, returns
                    ' True.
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
    ''' The MaxLength of 50 comes from the attribute only; the getter passes the lookup's text
    ''' through unchanged.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property CreatedBy_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
            ' This is Nothing when there is no creator lookup, which the Edit-mode check below
            ' treats as empty.
            Return CreatedBy_UserLK?.Theme
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Theme_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_Theme", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
        Get
            ' The override key CreatedBy_Theme is independent of ApprovedBy_Theme, so each section
            ' can be hidden or shown on its own.
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode, both an empty string and Nothing hide the theme; outside
                        ' Edit mode it shows even when blank.
                        If CreatedBy_Theme = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact although the value comes from the same user lookup as the
    ''' tblUser fields above, so that one lookup object supplies columns tagged with both tables.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return CreatedBy_UserLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property CreatedBy_WorkEmail_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_WorkEmail", newLabel) = False Then
                ' If no override exists, the label comes from the shared WorkEmail language key
                ' with "Work Email" as the English default.
                newLabel = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode, a blank or absent work email hides the row; in other modes
                        ' it shows.
                        If CreatedBy_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Email is a separate column from WorkEmail, with its own label and visibility keys, so the
    ''' two can be shown differently.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return CreatedBy_UserLK?.Email
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Email_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_Email", newLabel) = False Then
                ' Here the language key and the English default are both "Email".
                newLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The same Edit-mode rule applies: Nothing or "" returns False.
                        If CreatedBy_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' At 10 characters, Title has the shortest MaxLength of the text fields here.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property CreatedBy_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' Title is read straight from the lookup with no trimming or formatting.
            Return CreatedBy_UserLK?.Title
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Title_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_Title", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A missing title hides the row only in Edit mode.
                        If CreatedBy_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' FirstName and LastName each carry a MaxLength of 30 and are exposed separately; nothing here
    ''' joins them into a full name.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return CreatedBy_UserLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property CreatedBy_FirstName_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_FirstName", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Example: in Edit mode a creator whose FirstName is "" gets False, while
                        ' in any other view mode the same creator gets True.
                        If CreatedBy_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LastName follows the same design-mode, lookup and label pattern as FirstName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return CreatedBy_UserLK?.LastName
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LastName_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_LastName", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A blank last name hides the row only in Edit mode.
                        If CreatedBy_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Only the first mobile number is exposed, with a MaxLength of 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CreatedBy_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return CreatedBy_UserLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Mobile1_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_Mobile1", newLabel) = False Then
                ' The default text inserts a space ("Mobile 1") while the language key keeps the
                ' column spelling.
                newLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing or "" hides the mobile number in Edit mode.
                        If CreatedBy_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute has no MaxLength because the value is a nullable Guid rather than text.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property CreatedBy_ZendevioContactID As Guid?
        Get
            ' The designer gets a non-null Guid, so HasValue is True and the field stays visible
            ' in Edit mode at design time.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' The property is already Guid?, so ?. keeps that type and a missing lookup gives a
            ' Guid? with no value instead of throwing.
            Return CreatedBy_UserLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_ZendevioContactID", newLabel) = False Then
                ' The fallback language key "ZendevioContactID" is shared with the ApprovedBy
                ' section.
                newLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A Guid? cannot be compared with "", so emptiness is tested with
                        ' HasValue: no value in Edit mode hides the field, while any Guid,
                        ' whatever it is, shows it.
                        If CreatedBy_ZendevioContactID.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This flag, like LicenceAllocated, has no MaxLength and reads as False when there is no
    ''' creator.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property CreatedBy_BlockAllCommunication As Boolean
        Get
            ' Nothing becomes False for a Boolean, so design mode shows the flag as not set.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' A missing CreatedBy_UserLK turns into False through the two-argument If.
            Return If(CreatedBy_UserLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_BlockAllCommunication", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
        Get
            ' With no explicit user-code result, this flag is shown in every view mode.
            Select Case Me.UserCodeCheckVisibility("CreatedBy_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The lone Case Else returns True for every ViewMode value.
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
    ''' Archive has only a label and a visibility rule, keyed on CreatedBy_Archive, with "Archive"
    ''' as both the language key and the default text.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Archive_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("CreatedBy_Archive", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
        Get
            ' Unless user code hides it, Archive is shown in every view mode, because the
            ' value-free rule below always returns True.
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ApprovedBy"
    ''' <summary>
    ''' This region mirrors the CreatedBy fields but reads from ApprovedBy_UserLK and uses
    ''' ApprovedBy_ override keys, so approver fields are labelled and shown independently while
    ''' sharing the same fallback language keys.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10_000)>
    Public ReadOnly Property ApprovedBy_EmailSignature As String
        Get
            ' Design mode returns the same placeholder as the CreatedBy section, so the two cannot
            ' be told apart in the designer.
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            ' This is Nothing when no approver lookup is loaded, for example before an approval
            ' exists, and such a value then hides in Edit mode.
            Return ApprovedBy_UserLK?.EmailSignature
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_EmailSignature_Label As String
        Get
            Dim newLabel As String = ""
            ' The override key ApprovedBy_EmailSignature lets the approver's signature carry a
            ' different label from the creator's.
            If Me.UserGetLabelDsc("ApprovedBy_EmailSignature", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_EmailSignature_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApprovedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing = "" is True in VB, so in Edit mode a missing approver hides the
                        ' signature row.
                        If ApprovedBy_EmailSignature = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property ApprovedBy_LicenceAllocated As Boolean
        Get
            ' As a Boolean, Nothing gives False in the designer.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' No approver lookup reads as False, the same as an approver without an allocated
            ' licence.
            Return If(ApprovedBy_UserLK?.LicenceAllocated, False)
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_LicenceAllocated_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("ApprovedBy_LicenceAllocated", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApprovedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The flag is shown in every view mode when visibility is not specified.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property ApprovedBy_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
            ' The approver's theme is passed through as stored, or Nothing without a lookup.
            Return ApprovedBy_UserLK?.Theme
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Theme_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("ApprovedBy_Theme", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Theme_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApprovedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode a blank or missing approver theme hides the row.
                        If ApprovedBy_Theme = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ApprovedBy_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' This tblContact column is read from the same approver lookup as the tblUser fields.
            Return ApprovedBy_UserLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_WorkEmail_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("ApprovedBy_WorkEmail", newLabel) = False Then
                ' The WorkEmail fallback key is the same one the CreatedBy section uses.
                newLabel = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApprovedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The Edit-mode rule hides an absent approver work email.
                        If ApprovedBy_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ApprovedBy_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' This is Nothing when ApprovedBy_UserLK is Nothing.
            Return ApprovedBy_UserLK?.Email
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Email_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("ApprovedBy_Email", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApprovedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an empty or absent approver email hides the row; other
                        ' modes show it.
                        If ApprovedBy_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ApprovedBy_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' The approver's title is read through ?. with no formatting.
            Return ApprovedBy_UserLK?.Title
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Title_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("ApprovedBy_Title", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApprovedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A blank title hides only in Edit mode.
                        If ApprovedBy_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ApprovedBy_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' The approver's first name comes straight from the lookup and is Nothing if none is
            ' loaded.
            Return ApprovedBy_UserLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_FirstName_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("ApprovedBy_FirstName", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApprovedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Example: Edit mode with no approver yields Nothing = "" True, so this
                        ' returns False; in other modes it returns True.
                        If ApprovedBy_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ApprovedBy_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' The last name is read independently of the first name.
            Return ApprovedBy_UserLK?.LastName
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_LastName_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("ApprovedBy_LastName", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApprovedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The same empty-in-Edit-mode rule applies to the approver's last name.
                        If ApprovedBy_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ApprovedBy_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' The approver's first mobile number is exposed with a MaxLength of 20, matching the
            ' CreatedBy side.
            Return ApprovedBy_UserLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Mobile1_Label As String
        Get
            Dim newLabel As String = ""
            If Me.UserGetLabelDsc("ApprovedBy_Mobile1", newLabel) = False Then
                ' The fallback text "Mobile 1" is shared with the CreatedBy section through the
                ' Mobile1 key.
                newLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApprovedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing or "" hides the approver's mobile number in Edit mode.
                        If ApprovedBy_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ApprovedBy_ZendevioContactID As Guid?
        Get
            ' Returning a non-null Guid in the designer means HasValue is True there.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' This is a Guid? with no value when no approver lookup is set.
            Return ApprovedBy_UserLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_ZendevioContactID_Label As String
        Get
            Dim newLabel As String = ""
            ' The override is looked up under ApprovedBy_ZendevioContactID; without one, the text
            ' comes from the key shared with the creator section.
            If Me.UserGetLabelDsc("ApprovedBy_ZendevioContactID", newLabel) = False Then
                newLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return newLabel
        End Get
    End Property
#End Region
End Class
