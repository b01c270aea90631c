' Exposes fields of two lookup records, Contact1ID_ContactLK and Contact2ID_ContactLK, as flat
' read-only properties of BookingPupilViewModel. Most fields come as a group of three properties:
' a value, a caption and a visibility flag. Value getters check Bootstrapper.IsDesignMode first
' and return placeholders there. Outside design mode they return Nothing or 0 when the lookup
' object is absent. Captions try UserGetLabelDsc before falling back to XperiosLanguage.
' Visibility combines UserCodeCheckVisibility with ViewMode, and several Visible getters read
' their value getter, so they depend on the same lookup state.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingPupilViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Const"

#End Region

#Region "Vars"

#End Region

#Region "properties"


#Region "User Fields"

#Region "LKUser1"

#Region "SchoolArchive"
    'tblSchool.SchoolArchive AS Contact1ID_SchoolArchive
    Public ReadOnly Property Contact1ID_SchoolArchive_Label As String
        Get
            ' Result starts empty and is passed to UserGetLabelDsc under the prefixed key. When
            ' that call returns True, Result is returned as it stands after the call, so a
            ' user-defined caption takes precedence over the language table.
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_SchoolArchive", Result) Then
                ' The fallback is keyed by the bare column name SchoolArchive rather than the
                ' prefixed Contact1ID_ key. The readable text "School Archive" is passed as the
                ' second argument alongside that key.
                Result = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for this field is decided entirely by the user setting. Show and Notspecified
    ''' give True, while Hide and any value not listed give False.
    ''' </summary>
    Public ReadOnly Property Contact1ID_SchoolArchive_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is asked with the same prefixed key that the caption lookup
            ' uses, so one key names this field for both its caption and its visibility settings.
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_SchoolArchive")
            ' An explicit Hide or Show wins in every view mode. Only Notspecified looks at
            ' ViewMode, and an enum value outside these three falls through to Case Else and hides
            ' the field.
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Here both branches return True, so under Notspecified the field is shown
                    ' whether the form is read-only or editable.
                    If ViewMode = FormViewMode.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "CentreArchive"
    'tblSchool.CentreArchive AS Contact1ID_CentreArchive
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Contact1ID_CentreArchive As Boolean
        Get
            ' Design mode is tested before the lookup so that a designer surface never touches
            ' Contact1ID_ContactLK. Return Nothing in a Boolean property yields False, so the
            ' designer sees the flag as unset.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' With no lookup record loaded, Nothing again converts to False, so a missing record
            ' and a stored False look the same to anything bound here.
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' The value is read straight from the lookup on every get and nothing is held in this
            ' class, so each read reflects whatever the lookup object holds at that moment.
            Return Contact1ID_ContactLK.CentreArchive
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CentreArchive_Label As String
        Get
            Dim Result As String = ""
            ' The user-label key keeps the Contact1ID_ prefix, while the language key is the bare
            ' column name CentreArchive. The two lookups therefore address the same field
            ' differently.
            If Not UserGetLabelDsc("Contact1ID_CentreArchive", Result) Then
                Result = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CentreArchive_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_CentreArchive")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Worked case: with Notspecified and ViewMode ReadOnly this returns True even when
                ' Contact1ID_CentreArchive is False. The branch never reads the flag, so an unset
                ' Boolean is not treated as empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TeacherArchive"
    'tblSchool.TeacherArchive AS Contact1ID_TeacherArchive
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Contact1ID_TeacherArchive As Boolean
        Get
            ' Same pattern as CentreArchive: both design mode and a missing lookup end in False,
            ' because Nothing converts to the Boolean default.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' TeacherArchive is passed through from the lookup unchanged. This property has no
            ' setter, so it cannot write back to the lookup.
            Return Contact1ID_ContactLK.TeacherArchive
        End Get
    End Property
    Public ReadOnly Property Contact1ID_TeacherArchive_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_TeacherArchive", Result) Then
                ' If no user label exists, the caption comes from the language key TeacherArchive,
                ' with "Teacher Archive" supplied as the readable text.
                Result = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_TeacherArchive_Visible As Boolean
        Get
            ' The result depends only on what UserCodeCheckVisibility returns for
            ' Contact1ID_TeacherArchive. Changing the flag on the lookup does not change whether
            ' it is shown.
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_TeacherArchive")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "BookerArchive"
    'tblSchool.BookerArchive AS Contact1ID_BookerArchive
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Contact1ID_BookerArchive As Boolean
        Get
            ' The design-mode check comes first, so the placeholder False is returned even if a
            ' lookup object happens to exist.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' BookerArchive comes from the same Contact1ID_ContactLK record as the other archive
            ' flags, so all of them go missing together when that lookup is Nothing.
            Return Contact1ID_ContactLK.BookerArchive
        End Get
    End Property
    Public ReadOnly Property Contact1ID_BookerArchive_Label As String
        Get
            Dim Result As String = ""
            ' A True result from UserGetLabelDsc ends the search, so the language fallback below
            ' runs only when no user caption is defined for Contact1ID_BookerArchive.
            If Not UserGetLabelDsc("Contact1ID_BookerArchive", Result) Then
                Result = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_BookerArchive_Visible As Boolean
        Get
            ' Example: a stored Hide gives False in both read-only and edit modes, and a stored
            ' Show gives True in both.
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_BookerArchive")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "PupilArchive"
    'tblSchool.PupilArchive AS Contact1ID_PupilArchive
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Contact1ID_PupilArchive As Boolean
        Get
            ' Returns False in design mode, so a designer preview shows this flag unset regardless
            ' of data.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' PupilArchive is read fresh on each call, and the Visible getter below does not call
            ' this property.
            Return Contact1ID_ContactLK.PupilArchive
        End Get
    End Property
    Public ReadOnly Property Contact1ID_PupilArchive_Label As String
        Get
            Dim Result As String = ""
            ' Caption lookup order: user label under Contact1ID_PupilArchive, then language key
            ' PupilArchive, with "Pupil Archive" supplied as its text.
            If Not UserGetLabelDsc("Contact1ID_PupilArchive", Result) Then
                Result = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_PupilArchive_Visible As Boolean
        Get
            ' Any enum value other than Hide, Show or Notspecified reaches Case Else and hides the
            ' field.
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_PupilArchive")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "RepairerArchive"
    'tblSchool.RepairerArchive AS Contact1ID_RepairerArchive
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Contact1ID_RepairerArchive As Boolean
        Get
            ' Like the other archive flags, a missing Contact1ID_ContactLK makes this getter
            ' return False rather than raising an error.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' RepairerArchive is exposed read-only, and no setter exists in this class to change
            ' it.
            Return Contact1ID_ContactLK.RepairerArchive
        End Get
    End Property
    Public ReadOnly Property Contact1ID_RepairerArchive_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_RepairerArchive", Result) Then
                Result = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_RepairerArchive_Visible As Boolean
        Get
            ' Notspecified returns True in both view modes here, so only an explicit Hide removes
            ' this field.
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_RepairerArchive")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "CustomerArchive"
    'tblSchool.CustomerArchive AS Contact1ID_CustomerArchive
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Contact1ID_CustomerArchive As Boolean
        Get
            ' Design mode and a missing lookup both produce False through the Boolean conversion
            ' of Nothing.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' CustomerArchive is returned directly from the lookup without any mapping.
            Return Contact1ID_ContactLK.CustomerArchive
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CustomerArchive_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_CustomerArchive", Result) Then
                Result = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CustomerArchive_Visible As Boolean
        Get
            ' For this flag the outcome is Hide → False, Show → True, Notspecified → True,
            ' anything else → False.
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_CustomerArchive")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "AccountNo"
    'tblSchool.AccountNo AS Contact1ID_AccountNo MaxLength=30
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_AccountNo As String
        Get
            ' The design-mode placeholder "(AccountNo Value)" is non-empty, so under Notspecified
            ' in read-only mode the Visible getter shows the field in a designer.
            If Bootstrapper.IsDesignMode = True Then Return "(AccountNo Value)"
            ' String fields return Nothing when no lookup is loaded. They do not return an empty
            ' string, and bindings receive Nothing as is.
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' The getter does not trim or truncate; the MaxLength of 30 on the attribute is not
            ' enforced here.
            Return Contact1ID_ContactLK.AccountNo
        End Get
    End Property
    Public ReadOnly Property Contact1ID_AccountNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_AccountNo", Result) Then
                ' The language fallback uses the key AccountNo with "Account No" as its text.
                Result = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_AccountNo_Visible As Boolean
        Get
            ' This is the first field whose visibility depends on its own value, and it does so
            ' only under Notspecified in read-only mode.
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_AccountNo")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' In VB, comparing a string with "" using = treats Nothing as equal to "".
                        ' So a missing lookup, a Nothing value and an empty string all hide the
                        ' field here. Worked case: ViewMode ReadOnly, Notspecified, AccountNo "A1"
                        ' gives True; AccountNo Nothing gives False.
                        If Contact1ID_AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any ViewMode other than ReadOnly, Notspecified shows the field even
                        ' when it is empty.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "CustomerNo"
    'tblSchool.CustomerNo AS Contact1ID_CustomerNo
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Contact1ID_CustomerNo As Integer
        Get
            ' Design mode returns 1 rather than 0, so the non-zero test below keeps the field
            ' visible in a designer preview.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Contact1ID_ContactLK Is Nothing Then Return 0
            Return Contact1ID_ContactLK.CustomerNo
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CustomerNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_CustomerNo", Result) Then
                Result = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CustomerNo_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_CustomerNo")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' Worked case: in read-only mode under Notspecified, CustomerNo 42 gives
                        ' True, while 0 gives False, whether the 0 was stored or came from a
                        ' missing lookup.
                        If Contact1ID_CustomerNo = 0 Then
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
#End Region

#Region "SchoolArea"
    'tblSchool.SchoolAreaID AS Contact1ID_SchoolArea
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property Contact1ID_SchoolArea As Guid?
        Get
            ' Design mode returns a parsed fixed Guid, so the nullable has a value and HasValue
            ' checks treat the field as filled in a designer.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return Nothing on a Guid? yields a nullable with no value, not a Guid default. This
            ' is what lets HasValue tell a missing lookup apart.
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' The property returns the raw SchoolArea identifier and does not resolve it to a
            ' display name.
            Return Contact1ID_ContactLK.SchoolArea
        End Get
    End Property
    Public ReadOnly Property Contact1ID_SchoolArea_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_SchoolArea", Result) Then
                Result = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_SchoolArea_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_SchoolArea")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' In read-only mode under Notspecified, the area is hidden only when the
                        ' nullable has no value. Any Guid counts as present.
                        If Contact1ID_SchoolArea.HasValue = False Then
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
#End Region

#Region "CentreArea"
    'tblSchool.CentreAreaID AS Contact1ID_CentreArea
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property Contact1ID_CentreArea As Guid?
        Get
            ' Same design-mode rule as SchoolArea: a fixed parsed Guid, so HasValue is True in the
            ' designer.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' CentreArea is passed through as an identifier, and this class does no lookup from it
            ' to a description.
            Return Contact1ID_ContactLK.CentreArea
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CentreArea_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_CentreArea", Result) Then
                Result = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CentreArea_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_CentreArea")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' Worked case: with Contact1ID_ContactLK Nothing, Contact1ID_CentreArea
                        ' has no value, so Notspecified in ReadOnly returns False. In any other
                        ' ViewMode it returns True.
                        If Contact1ID_CentreArea.HasValue = False Then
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
#End Region

#Region "TeacherArea"
    'tblSchool.TeacherAreaID AS Contact1ID_TeacherArea
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property Contact1ID_TeacherArea As Guid?
        Get
            ' Design mode short-circuits before the lookup, returning a fixed parsed Guid.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' A missing lookup is handled on the line above, so this line runs only with a loaded
            ' Contact1ID_ContactLK.
            Return Contact1ID_ContactLK.TeacherArea
        End Get
    End Property
    Public ReadOnly Property Contact1ID_TeacherArea_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_TeacherArea", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_TeacherArea_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_TeacherArea")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' The nullable is checked through HasValue rather than by comparison, so
                        ' an empty TeacherArea is hidden only in read-only mode with no user
                        ' setting.
                        If Contact1ID_TeacherArea.HasValue = False Then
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
#End Region

#Region "SchoolName"
    'tblSchool.SchoolName AS Contact1ID_SchoolName MaxLength=100
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_SchoolName As String
        Get
            ' Returns the placeholder "(SchoolName Value)" in design mode, so the designer
            ' displays text of that form.
            If Bootstrapper.IsDesignMode = True Then Return "(SchoolName Value)"
            If Contact1ID_ContactLK Is Nothing Then Return Nothing
            ' SchoolName is returned as stored. The 100 given by MaxLength on the attribute is not
            ' applied by this getter.
            Return Contact1ID_ContactLK.SchoolName
        End Get
    End Property
    Public ReadOnly Property Contact1ID_SchoolName_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact1ID_SchoolName", Result) Then
                Result = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact1ID_SchoolName_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact1ID_SchoolName")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' The same empty test as AccountNo: Nothing and "" both hide the field in
                        ' read-only mode when no visibility is set.
                        If Contact1ID_SchoolName = "" Then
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
#End Region

#End Region

#Region "LKUser2"

#Region "ContactName"
    'tblContact.ContactName AS Contact2ID_ContactName MaxLength=100
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_ContactName As String
        Get
            ' From here the properties read Contact2ID_ContactLK instead of Contact1ID_ContactLK.
            ' The two lookups are checked separately, so one can be missing while the other still
            ' supplies values.
            If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)"
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' ContactName is read on each get, and Contact2ID_ContactName_Visible calls this
            ' getter, so every visibility check reads the lookup again.
            Return Contact2ID_ContactLK.ContactName
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactName_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact2ID_ContactName", Result) Then
                ' Caption fallback uses the key ContactName with "Contact Name" as its text, once
                ' UserGetLabelDsc has returned False.
                Result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactName_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact2ID_ContactName")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' Example: in read-only mode with Notspecified, a contact with ContactName
                        ' "" is hidden, and one with any non-empty name is shown.
                        If Contact2ID_ContactName = "" Then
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
#End Region

#Region "Individual"
    'tblContact.Individual AS Contact2ID_Individual
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Contact2ID_Individual As Boolean
        Get
            ' For this Boolean field, design mode and a missing Contact2ID_ContactLK both return
            ' Nothing, which converts to False.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' Individual comes from the second lookup, so a loaded Contact1ID_ContactLK does not
            ' affect it.
            Return Contact2ID_ContactLK.Individual
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Individual_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact2ID_Individual", Result) Then
                Result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Individual_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact2ID_Individual")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' As with the archive flags, the value is not consulted: Notspecified
                        ' shows Individual in every view mode, even when it is False.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Title"
    'tblContact.Title AS Contact2ID_Title MaxLength=10
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Contact2ID_Title As String
        Get
            ' The design placeholder "(Title Value)" is longer than the MaxLength of 10 on the
            ' attribute. The getter returns it unchanged.
            If Bootstrapper.IsDesignMode = True Then Return "(Title Value)"
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' Title is returned from Contact2ID_ContactLK without trimming.
            Return Contact2ID_ContactLK.Title
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Title_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact2ID_Title", Result) Then
                Result = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Title_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact2ID_Title")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' Title is hidden in read-only mode only when it is Nothing or "". A
                        ' single space counts as non-empty and stays visible.
                        If Contact2ID_Title = "" Then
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
#End Region

#Region "FirstName"
    'tblContact.FirstName AS Contact2ID_FirstName MaxLength=30
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_FirstName As String
        Get
            ' The design-mode return keeps designer previews independent of Contact2ID_ContactLK.
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' FirstName is passed through unchanged, and nothing here combines it with MiddleName
            ' or LastName.
            Return Contact2ID_ContactLK.FirstName
        End Get
    End Property
    Public ReadOnly Property Contact2ID_FirstName_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact2ID_FirstName", Result) Then
                Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact2ID_FirstName_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact2ID_FirstName")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' Under Notspecified in read-only mode, FirstName "" gives False and "Ann"
                        ' gives True. In edit mode both give True.
                        If Contact2ID_FirstName = "" Then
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
#End Region

#Region "MiddleName"
    'tblContact.MiddleName AS Contact2ID_MiddleName MaxLength=30
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_MiddleName As String
        Get
            ' Placeholder text in design mode makes the field appear filled, so its read-only
            ' visibility test passes in a designer.
            If Bootstrapper.IsDesignMode = True Then Return "(MiddleName Value)"
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' MiddleName returns Nothing when the lookup is absent; that case is handled on the
            ' line above.
            Return Contact2ID_ContactLK.MiddleName
        End Get
    End Property
    Public ReadOnly Property Contact2ID_MiddleName_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact2ID_MiddleName", Result) Then
                Result = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact2ID_MiddleName_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact2ID_MiddleName")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' An absent middle name is common enough that this test often hides the
                        ' row in read-only forms, while edit forms keep it.
                        If Contact2ID_MiddleName = "" Then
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
#End Region

#Region "LastName"
    'tblContact.LastName AS Contact2ID_LastName MaxLength=30
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_LastName As String
        Get
            ' Same short-circuit order as the other Contact2ID_ fields: design mode first, then
            ' the null lookup check.
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' LastName is read directly from the lookup; no caching or formatting happens in this
            ' class.
            Return Contact2ID_ContactLK.LastName
        End Get
    End Property
    Public ReadOnly Property Contact2ID_LastName_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact2ID_LastName", Result) Then
                Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact2ID_LastName_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact2ID_LastName")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' Empty test for LastName: Nothing or "" hides it in read-only mode when
                        ' no visibility is set.
                        If Contact2ID_LastName = "" Then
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
#End Region

#Region "KnownAs"
    'tblContact.KnownAs AS Contact2ID_KnownAs MaxLength=100
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_KnownAs As String
        Get
            ' Design mode returns "(KnownAs Value)" before any lookup access.
            If Bootstrapper.IsDesignMode = True Then Return "(KnownAs Value)"
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' KnownAs is exposed separately from ContactName, and neither getter falls back to the
            ' other when empty.
            Return Contact2ID_ContactLK.KnownAs
        End Get
    End Property
    Public ReadOnly Property Contact2ID_KnownAs_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact2ID_KnownAs", Result) Then
                Result = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact2ID_KnownAs_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact2ID_KnownAs")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' Example: in read-only mode with Notspecified, KnownAs Nothing gives
                        ' False. An explicit Show would still give True for the same empty value.
                        If Contact2ID_KnownAs = "" Then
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
#End Region

#Region "Email"
    'tblContact.Email AS Contact2ID_Email MaxLength=100
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_Email As String
        Get
            ' The design-mode placeholder is not a valid address. The getter does no format check
            ' on Email in any mode.
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' Email is returned as stored on Contact2ID_ContactLK.
            Return Contact2ID_ContactLK.Email
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Email_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact2ID_Email", Result) Then
                Result = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Email_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact2ID_Email")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' An empty Email is hidden in read-only mode under Notspecified; a Hide
                        ' setting hides even a filled Email.
                        If Contact2ID_Email = "" Then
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
#End Region

#Region "WorkEmail"
    'tblContact.WorkEmail AS Contact2ID_WorkEmail MaxLength=100
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_WorkEmail As String
        Get
            ' The WorkEmail getter follows the Email pattern: placeholder in design mode, Nothing
            ' without a lookup.
            If Bootstrapper.IsDesignMode = True Then Return "(WorkEmail Value)"
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' WorkEmail and Email are read independently, so either can be empty while the other
            ' is shown.
            Return Contact2ID_ContactLK.WorkEmail
        End Get
    End Property
    Public ReadOnly Property Contact2ID_WorkEmail_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Contact2ID_WorkEmail", Result) Then
                Result = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Contact2ID_WorkEmail_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Contact2ID_WorkEmail")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.ReadOnly Then
                        ' Under Notspecified in read-only mode, WorkEmail is shown only when
                        ' non-empty; in other view modes it is shown regardless.
                        If Contact2ID_WorkEmail = "" Then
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
#End Region

#Region "WebSiteURL"
    'tblContact.WebSiteURL AS Contact2ID_WebSiteURL MaxLength=256
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Contact2ID_WebSiteURL As String
        Get
            ' Design mode returns "(WebSiteURL Value)" instead of reading the lookup.
            If Bootstrapper.IsDesignMode = True Then Return "(WebSiteURL Value)"
            ' Without a loaded Contact2ID_ContactLK the URL is Nothing, not an empty string.
            If Contact2ID_ContactLK Is Nothing Then Return Nothing
            ' WebSiteURL is returned unchanged. The getter does not check or normalise the URL,
            ' and the MaxLength of 256 on the attribute is not enforced here.
            Return Contact2ID_ContactLK.WebSiteURL
        End Get
    End Property
#End Region

#End Region


#End Region


#End Region

End Class
