' Exposes read-only, display-ready copies of the assigned teacher's details on the pupil exam view
' model, all read from the TeacherID_TeacherLK lookup object. Each field has three parts: a value
' getter, a label getter and a visibility getter. The label getter asks UserGetLabelDsc for a
' per-field override and otherwise falls back to EnsembleViewModel.GetTextString. The visibility
' getter combines UserCodeCheckVisibility with ViewMode and, for some fields, with the field's own
' value. A shared design-mode factory and a GetItem override that stores the ID before delegating
' to the base loader complete the file.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataCabinet
Imports Tortenix.Models
Imports Tortenix.Resource
Imports Zendevio.ViewModels


Partial Public Class PupilExamViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel


#Region "Properties"


#Region "From LK TableViewModel"
#Region "TeacherID"


    ''' <summary>
    ''' LKtoVM_TeacherID_BOPALocalAuthority
    ''' </summary>
    Public ReadOnly Property TeacherID_BOPALocalAuthority_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is keyed by the same "TeacherID_" field name used for the
            ' label override. NotVisible and Visible are final. ReadOnlyIf depends on the view
            ' mode, and any other enum value falls through to Case Else and hides the field.
            Select Case UserCodeCheckVisibility("TeacherID_BOPALocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    ' In Read mode the field is shown only when the nullable value is set, so a
                    ' read-only form drops blank rows. In every other view mode it stays visible
                    ' so the user can see the slot.
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        Return TeacherID_BOPALocalAuthority.HasValue
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_NINumber
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            ' The design-mode check runs before the lookup is touched, so a designer surface shows
            ' the placeholder text without needing a loaded teacher record.
            If Bootstrapper.isDesignMode Then
                Return "(NINumber Value)"
            End If

            ' The null-conditional operator returns Nothing instead of throwing while
            ' TeacherID_TeacherLK is not yet loaded, so bindings can read this property at any
            ' time.
            Return TeacherID_TeacherLK?.NINumber
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For NINumber
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            ' r starts empty and is handed to UserGetLabelDsc, which can supply a per-field label.
            ' Only when that call reports False is r replaced by the text-resource lookup.
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_NINumber", r) = False Then
                ' Here the resource key and the fallback default are the same string. Other
                ' fields, such as JobRole with "Job Role", use a spaced default that differs from
                ' the key.
                r = EnsembleViewModel.GetTextString("NINumber", "NINumber")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For NINumber_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            ' This uses the same three-way rule as TeacherID_BOPALocalAuthority_Visible, but the
            ' Read-mode test checks for an empty string instead of a missing value.
            Select Case UserCodeCheckVisibility("TeacherID_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' VB string comparison treats Nothing as equal to "". For example, with no
                        ' teacher loaded, TeacherID_NINumber is Nothing, Nothing <> "" is False,
                        ' and the field hides in Read mode.
                        Return TeacherID_NINumber <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_JobRole
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As Guid?
        Get
            ' JobRole is a nullable Guid, so design mode returns a fixed Guid instead of
            ' placeholder text.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            End If

            ' When the lookup is missing, the result is a Guid? with no value, not an exception.
            Return TeacherID_TeacherLK?.JobRole
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For JobRole
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim r As String = ""
            ' A True result from UserGetLabelDsc keeps the override in r. A False result falls
            ' back to resource key "JobRole" with default "Job Role".
            If Me.UserGetLabelDsc("TeacherID_JobRole", r) = False Then
                r = EnsembleViewModel.GetTextString("JobRole", "Job Role")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For JobRole_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' IsNot Nothing on a nullable Guid tests whether it has a value. This is
                        ' the same Read-mode test as the HasValue check used for
                        ' TeacherID_BOPALocalAuthority.
                        Return TeacherID_JobRole IsNot Nothing
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_Title
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"

            End If

            ' Its VSEditor attribute names tblContact, while NINumber and JobRole name tblTeacher.
            ' All of these values are still read from the single TeacherID_TeacherLK object.
            Return TeacherID_TeacherLK?.Title
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For Title
    ''' </summary>
    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim r As String = ""
            ' The override key "TeacherID_Title" matches the key used by TeacherID_Title_Visible.
            ' A renamed field must change both strings, or its label and visibility overrides stop
            ' applying.
            If Me.UserGetLabelDsc("TeacherID_Title", r) = False Then
                r = EnsembleViewModel.GetTextString("Title", "Title")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For Title_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' For example, in Read mode under ReadOnlyIf, a Title of "Dr" is shown,
                        ' while an empty or missing Title hides the field. In edit modes the field
                        ' shows either way.
                        Return TeacherID_Title <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_FirstName
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"

            End If

            ' The MaxLength of 30 in the attribute describes the editor column. This getter passes
            ' the lookup value through unchanged and does not truncate it.
            Return TeacherID_TeacherLK?.FirstName
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For FirstName
    ''' </summary>
    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_FirstName", r) = False Then
                ' The resource key "FirstName" and the default "First Name" differ, so the spaced
                ' text appears only when the resource lookup supplies no entry of its own.
                r = EnsembleViewModel.GetTextString("FirstName", "First Name")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For FirstName_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' For example, a FirstName of "Ann" gives "Ann" <> "" = True, so the field
                        ' shows in Read mode. A value of Nothing compares equal to "" and hides
                        ' it.
                        Return TeacherID_FirstName <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_Email
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"

            End If

            ' Email and WorkEmail are independent lookup members. An empty Email does not fall
            ' back to WorkEmail, and each is hidden separately under ReadOnlyIf.
            Return TeacherID_TeacherLK?.Email
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For Email
    ''' </summary>
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_Email", r) = False Then
                ' The same Email key serves as both resource key and default text.
                r = EnsembleViewModel.GetTextString("Email", "Email")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For Email_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' Only this field's own value decides Read-mode visibility. A filled
                        ' WorkEmail does not keep an empty Email row visible.
                        Return TeacherID_Email <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_WorkEmail
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"

            End If

            ' This returns Nothing when the lookup is absent. The WorkEmail visibility check then
            ' treats that as empty through VB's Nothing-equals-"" comparison.
            Return TeacherID_TeacherLK?.WorkEmail
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For WorkEmail
    ''' </summary>
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_WorkEmail", r) = False Then
                r = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For WorkEmail_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' For example, a WorkEmail of "  " (two spaces) still differs from "", so
                        ' the row shows. Only a truly empty or missing value hides it.
                        Return TeacherID_WorkEmail <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_Mobile1
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"

            End If

            ' The editor attribute caps Mobile1 at 20 characters, but the value is read straight
            ' from the lookup here.
            Return TeacherID_TeacherLK?.Mobile1
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For Mobile1
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_Mobile1", r) = False Then
                ' The default text "Mobile 1" adds a space that the key "Mobile1" lacks.
                r = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For Mobile1_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' A missing teacher and an empty Mobile1 give the same result in Read
                        ' mode: the field is hidden.
                        Return TeacherID_Mobile1 <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_AddressLine1
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"

            End If

            ' The address fields, AddressLine1 through PostCode, each read one lookup member. They
            ' are not combined here, so each line can be empty independently.
            Return TeacherID_TeacherLK?.AddressLine1
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For AddressLine1
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_AddressLine1", r) = False Then
                r = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For AddressLine1_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' Each address line is shown or hidden on its own. A blank AddressLine1
                        ' hides only that row, even when AddressLine2 is filled.
                        Return TeacherID_AddressLine1 <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_AddressLine2
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"

            End If

            ' This returns Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.AddressLine2
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For AddressLine2
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_AddressLine2", r) = False Then
                r = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For AddressLine2_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' An empty second address line is commonly hidden in Read mode by this
                        ' test, while edit modes keep it visible for entry.
                        Return TeacherID_AddressLine2 <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_Town
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"

            End If

            ' Town is a plain pass-through from the lookup, with no trimming or formatting.
            Return TeacherID_TeacherLK?.Town
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For Town
    ''' </summary>
    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_Town", r) = False Then
                r = EnsembleViewModel.GetTextString("Town", "Town")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For Town_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' This applies the same empty-string rule. Nothing and "" both hide the
                        ' Town row when the form is read-only.
                        Return TeacherID_Town <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_County
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"

            End If

            ' County follows the same pattern. Its editor column length of 50 is metadata only.
            Return TeacherID_TeacherLK?.County
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For County
    ''' </summary>
    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_County", r) = False Then
                r = EnsembleViewModel.GetTextString("County", "County")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For County_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' A County of "" hides in Read mode. Any non-empty text, including
                        ' whitespace, shows it.
                        Return TeacherID_County <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_PostCode
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"

            End If

            ' The PostCode value is returned as stored. Any formatting or validation is not
            ' applied in this getter.
            Return TeacherID_TeacherLK?.PostCode
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For PostCode
    ''' </summary>
    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_PostCode", r) = False Then
                ' The key "PostCode" falls back to the spaced default "Post Code".
                r = EnsembleViewModel.GetTextString("PostCode", "Post Code")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For PostCode_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' This is the last string field in the group. It follows the same rule: in
                        ' Read mode, hide the field when it is empty or Nothing.
                        Return TeacherID_PostCode <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_ZendevioContactID
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            ' As with JobRole, a nullable Guid field gets a fixed Guid for the designer instead of
            ' placeholder text.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            End If

            ' Nothing when no teacher lookup is loaded or when no ZendevioContactID is set.
            Return TeacherID_TeacherLK?.ZendevioContactID
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For ZendevioContactID
    ''' </summary>
    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_ZendevioContactID", r) = False Then
                ' The default label text splits the key into words with spaces.
                r = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For ZendevioContactID_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        ' This is a nullable-Guid test like JobRole's, so a contact with no
                        ' contact ID set is hidden when the form is in Read mode.
                        Return TeacherID_ZendevioContactID IsNot Nothing
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_BlockAllCommunication
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False

            End If

            ' The ?. operator produces a Boolean? that is Nothing when the lookup is missing.
            ' If(..., False) turns that into False, so a missing teacher shows as unchecked.
            Return If(TeacherID_TeacherLK?.BlockAllCommunication, False)
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For BlockAllCommunication
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_BlockAllCommunication", r) = False Then
                r = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For BlockAllCommunication_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            ' For Boolean fields the value cannot be empty, so this getter does not consult it.
            ' ReadOnlyIf yields True in both branches, and only NotVisible or an unrecognised
            ' setting hides the field.
            Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_VisionLicenceAllocated
    ''' </summary>
    <VSEditor("tblTeacher", "VisionLicenceAllocated")>
    Public ReadOnly Property TeacherID_VisionLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False

            End If

            ' This has the same missing-lookup handling as BlockAllCommunication: no teacher gives
            ' False, not Nothing.
            Return If(TeacherID_TeacherLK?.VisionLicenceAllocated, False)
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For VisionLicenceAllocated
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_VisionLicenceAllocated", r) = False Then
                ' The key "VisionLicenceAllocated" uses the default "Vision Licence Allocated"
                ' when no override or resource entry exists.
                r = EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For VisionLicenceAllocated_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Visible As Boolean
        Get
            ' As with the other Boolean fields, the view mode does not change the ReadOnlyIf
            ' result here.
            Select Case UserCodeCheckVisibility("TeacherID_VisionLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_AppraiseLicenceAllocated
    ''' </summary>
    <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False

            End If

            ' A missing lookup and an explicit False cannot be told apart through this property,
            ' because both return False.
            Return If(TeacherID_TeacherLK?.AppraiseLicenceAllocated, False)
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For AppraiseLicenceAllocated
    ''' </summary>
    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_AppraiseLicenceAllocated", r) = False Then
                ' The override is looked up under "TeacherID_AppraiseLicenceAllocated" before
                ' falling back to the shared resource key.
                r = EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For AppraiseLicenceAllocated_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Visible As Boolean
        Get
            ' Visibility for this flag depends only on the user-code setting. Both branches of the
            ' ReadOnlyIf case return True.
            Select Case UserCodeCheckVisibility("TeacherID_AppraiseLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Can Use, Because From LK, LKtoVM_TeacherID_Archive
    ''' </summary>
    <VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property TeacherID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False

            End If

            ' In design mode the getter returns False before touching the lookup. At run time a
            ' missing teacher also yields False.
            Return If(TeacherID_TeacherLK?.Archive, False)
        End Get

    End Property

    ''' <summary>
    ''' ConstLabel For Archive
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("TeacherID_Archive", r) = False Then
                ' The resource key "Archive" and its default text are identical.
                r = EnsembleViewModel.GetTextString("Archive", "Archive")

            End If
            Return r

        End Get
    End Property


    ''' <summary>
    ''' ConstLabelVisible For Archive_Visible
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            ' This is the last Boolean field. It uses the same rule: ReadOnlyIf never hides it,
            ' and only NotVisible or Case Else do.
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnlyIf
                    If TortenixCoreEnums.ViewModeEnum.Read = ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select


        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' A shared factory returns a fresh instance on every read, giving designers and previews a
    ''' view model not tied to any stored record.
    ''' </summary>
    Public Shared ReadOnly Property PupilExamViewModel_DesignMode As PupilExamViewModel
        Get
            ' The instance gets its own empty PupilExamViewModelCollection and the True flag, so
            ' it shares no collection with live view models.
            Dim o As New PupilExamViewModel(New PupilExamViewModelCollection(), True)

            ' An empty PupilExamModel is assigned as the item model, so property getters that read
            ' ItemModelBase find an object rather than Nothing.
            Dim itm As New PupilExamModel
            o.ItemModelBase = itm
            Return o
        End Get
    End Property

#End Region


#Region "Public Overrides Methods"

    ''' <summary>
    ''' GetItem - Retrieves ViewModel with associated model from the data store.
    ''' </summary>
    ''' <param name="ID">ID of record to get.</param>
    ''' <param name="IncludeDependantsMask">Set bits to include dependants.</param>

    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The base GetItem call receives only the dependants mask, so the record's ID is stored on
        ' this instance first. Swapping these two lines would load with the previous ID.
        Me.ID = ID
        ' The mask is passed through unchanged, with a default of 0. Any dependants selected by
        ' its set bits are loaded by the base implementation together with the item.
        Dim l_ReturnContext = Await MyBase.GetItem(IncludeDependantsMask)

        ' The server reply context from the base call is returned as-is, so callers inspect it for
        ' the outcome of the load.
        Return l_ReturnContext
    End Function

#End Region


#Region "Exam Definition Contact Update"

    ''' <summary>
    ''' Retrieves the exam definition contact.
    ''' </summary>
    Private Async Function RetrieveExamDefinitionContact() As Task

    End Function

#End Region


End Class
