' Exposes fields of two related contact records as flat, read-only properties on an application
' line, so views can bind to them directly. Nearly every value has a matching _Label and _Visible
' property. Values are read from the Contact1ID_ContactLK and Contact2ID_ContactLK lookups with
' the null-conditional operator, and design mode returns fixed placeholders instead. Labels come
' from UserGetLabelDsc under a key equal to the property name, with a language string as the
' fallback. Visibility asks UserCodeCheckVisibility under the same key, and in list view some text
' and number fields hide themselves when empty. Reading Contact2ID_ContactLK, and so any
' Contact2ID_ value, can start an unawaited background load when the cached contact does not match
' Contact2ID.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models

Partial Public Class ApplicationLineViewModel

#Region "Fields"

#End Region 'Fields

#Region "Properties"
    ''' <summary>
    ''' The VSEditor attribute pairs this property with the SchoolArchive column and an empty table
    ''' name. The Contact2ID_ fields further down name tblContact instead.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Contact1ID_SchoolArchive As Boolean
        Get
            ' Design mode returns before the lookup is touched, so the designer needs no loaded
            ' contact and always sees False for the archive flags.
            If Bootstrapper.IsDesignMode Then Return False
            ' The flag is read from whatever contact the Contact1ID lookup currently holds. No
            ' caching or conversion happens in this class.
            Return Contact1ID_ContactLK?.SchoolArchive
        End Get
    End Property

    ''' <summary>
    ''' The user override is looked up under the full property name, Contact1ID_SchoolArchive, but
    ''' the language lookup drops the prefix. With no override, the text comes from the
    ''' SchoolArchive language entry, with "School Archive" passed as the default.
    ''' </summary>
    Public ReadOnly Property Contact1ID_SchoolArchive_Label As String
        Get
            Dim result = ""
            ' result starts empty. When UserGetLabelDsc reports True, result is returned as that
            ' call leaves it, so a user-defined label takes priority over the language string.
            If UserGetLabelDsc("Contact1ID_SchoolArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hir maps to False and Vis to True. Undefined yields True in list view and in every other
    ''' view alike, because no value test applies to a Boolean flag. Any other enum value falls
    ''' through to the final Return False.
    ''' </summary>
    Public ReadOnly Property Contact1ID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_SchoolArchive")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        Return True

                    End If

                    Return True
            End Select

            ' Only reached for CheckVisibilityEnum values not matched by the cases above.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the same pattern as SchoolArchive, but it reads CentreArchive from the Contact1ID
    ''' contact and labels it under the CentreArchive language key.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Contact1ID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact1ID_ContactLK?.CentreArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CentreArchive_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact1ID_CentreArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' With visibility left Undefined, the CentreArchive flag is shown whether it is True or False,
    ''' since only Hir hides it.
    ''' </summary>
    Public ReadOnly Property Contact1ID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CentreArchive")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined

                    If ViewMode = ViewModeEnum.List Then
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' TeacherArchive follows the archive-flag pattern. Its design-mode value is False, and its
    ''' value comes from the Contact1ID contact.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Contact1ID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact1ID_ContactLK?.TeacherArchive
        End Get
    End Property

    ''' <summary>
    ''' The language fallback default is "Teacher Archive", with TeacherArchive as the language key
    ''' and Contact1ID_TeacherArchive as the override key.
    ''' </summary>
    Public ReadOnly Property Contact1ID_TeacherArchive_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact1ID_TeacherArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact1ID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_TeacherArchive")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        Return True

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' BookerArchive is read from the Contact1ID contact, and its label falls back to "Booker
    ''' Archive".
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Contact1ID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact1ID_ContactLK?.BookerArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BookerArchive_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact1ID_BookerArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Contact1ID_BookerArchive is the key for the visibility override, matching the property name
    ''' rather than the column name.
    ''' </summary>
    Public ReadOnly Property Contact1ID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_BookerArchive")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        Return True

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' PupilArchive uses the same lookup and design-mode rule as the other archive flags.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Contact1ID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact1ID_ContactLK?.PupilArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_PupilArchive_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact1ID_PupilArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact1ID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_PupilArchive")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        Return True

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The RepairerArchive value, label and visibility follow the archive-flag pattern, keyed on
    ''' Contact1ID_RepairerArchive.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Contact1ID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact1ID_ContactLK?.RepairerArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_RepairerArchive_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact1ID_RepairerArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact1ID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_RepairerArchive")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        Return True

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' CustomerArchive is the last archive flag taken from the Contact1ID contact. Its label falls
    ''' back to "Customer Archive".
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Contact1ID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact1ID_ContactLK?.CustomerArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CustomerArchive_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact1ID_CustomerArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CustomerArchive")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        Return True

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=30 on the attribute records the column's maximum length. The design-mode
    ''' placeholder "(AccountNo Value)" gives a text field visible content in the designer.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' When the lookup is Nothing, the null-conditional yields Nothing. The visibility test
            ' below treats that as equal to "", so a missing contact and a blank account number
            ' behave the same.
            Return Contact1ID_ContactLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AccountNo_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact1ID_AccountNo", result) = False Then
                result = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_AccountNo")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    ' In list view an empty account number hides the field. With AccountNo Nothing
                    ' or "", VB string equality makes Contact1ID_AccountNo = "" True and the
                    ' getter returns False, while a value such as "A100" returns True. Outside
                    ' list view the field is shown regardless of its value.
                    If ViewMode = ViewModeEnum.List Then
                        If Contact1ID_AccountNo = "" Then
                            Return False

                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Contact1ID_CustomerNo As Integer
        Get
            ' Design mode returns 1, a nonzero number that the list-view rule in
            ' Contact1ID_CustomerNo_Visible would not hide.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Contact1ID_ContactLK?.CustomerNo
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CustomerNo_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact1ID_CustomerNo", result) = False Then
                result = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CustomerNo")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    ' In list view, 0 is treated as having no customer number and the field is
                    ' hidden. A value such as 42 keeps it visible, and other views show it even
                    ' when it is 0.
                    If ViewMode = ViewModeEnum.List Then
                        If Contact1ID_CustomerNo = 0 Then
                            Return False

                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ' Lookup Contact2ID_ContactLK Table: tblContact
    Public Property Contact2ID_ContactLK As LKContactViewModel
        Get
            ' The lookup is cached in m_Contact2ID_ContactLK and checked only by ID. On a
            ' mismatch, EnsureContact2ID_ContactLKLoadedAsync is started on the thread pool
            ' without being awaited, and the cached value is returned at once. The caller can
            ' therefore get Nothing, or the previously cached contact, until the load finishes.
            ' Every read made while the mismatch lasts starts another load.
            If Contact2ID IsNot Nothing Then
                If m_Contact2ID_ContactLK Is Nothing OrElse m_Contact2ID_ContactLK.ID <> Contact2ID Then
                    Task.Run(Function() EnsureContact2ID_ContactLKLoadedAsync())
                End If
            Else
                ' A Nothing Contact2ID clears the cache, so contact data from an earlier link is
                ' not returned after the link is removed.
                m_Contact2ID_ContactLK = Nothing
            End If

            Return m_Contact2ID_ContactLK
        End Get

        Set(value As LKContactViewModel)
            ' The value is stored first, then Contact2ID is made to follow it. Assigning Nothing
            ' clears only the cached lookup and leaves Contact2ID as it was.
            m_Contact2ID_ContactLK = value

            If m_Contact2ID_ContactLK IsNot Nothing Then
                ' The Is Nothing test is needed because comparing a Nothing Contact2ID with <>
                ' gives Nothing, which If treats as False; without it, the first assignment would
                ' never set the ID. Assigning a contact whose ID already matches sets no ID and
                ' marks nothing modified.
                If Contact2ID <> m_Contact2ID_ContactLK.ID OrElse Contact2ID Is Nothing Then
                    Contact2ID = m_Contact2ID_ContactLK.ID

                    ' When the line is attached, the change is flagged on ParentCollection rather
                    ' than on the line itself, so the collection records that something changed.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This value is read through the Contact2ID_ContactLK getter, so reading it can start the
    ''' background load. It returns Nothing while no contact is cached.
    ''' </summary>
    Public ReadOnly Property Contact2ID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return Contact2ID_ContactLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The Contact2ID_ fields name tblContact in the attribute and carry the column's maximum
    ''' length, which is 100 for ContactName.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return Contact2ID_ContactLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_ContactName_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact2ID_ContactName", result) = False Then
                result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact2ID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactName")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        ' ContactName is hidden in list view when the lookup is missing or the
                        ' name is empty, using the same Nothing-equals-empty comparison as
                        ' AccountNo.
                        If Contact2ID_ContactName = "" Then
                            Return False

                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Individual flag returns False in design mode. When visibility is Undefined it is shown
    ''' even when False, because Boolean fields get no emptiness test.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Contact2ID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Contact2ID_ContactLK?.Individual
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Individual_Label As String
        Get
            Dim result = ""
            ' Both the override key and the language entry share the name Individual apart from
            ' the Contact2ID_ prefix, and the default text is also "Individual".
            If UserGetLabelDsc("Contact2ID_Individual", result) = False Then
                result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Individual")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        Return True

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives Title a maximum length of 10, the shortest of the tblContact text
    ''' columns here.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Contact2ID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Contact2ID_ContactLK?.Title
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Title_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact2ID_Title", result) = False Then
                result = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Title")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        ' In list view a blank title hides this column for the line, independently
                        ' of the other name parts.
                        If Contact2ID_Title = "" Then
                            Return False

                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' FirstName is read from the Contact2ID contact with a maximum length of 30, and uses
    ''' "(FirstName Value)" as its design-mode placeholder.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Contact2ID_ContactLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_FirstName_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact2ID_FirstName", result) = False Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact2ID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_FirstName")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        ' Each name part is tested on its own. A contact with a first name but no
                        ' middle name shows FirstName and hides MiddleName in list view.
                        If Contact2ID_FirstName = "" Then
                            Return False

                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
            ' A contact that is not yet loaded gives Nothing here, which hides the column in list
            ' view until the load completes and the value is read again.
            Return Contact2ID_ContactLK?.MiddleName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_MiddleName_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact2ID_MiddleName", result) = False Then
                result = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact2ID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_MiddleName")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        If Contact2ID_MiddleName = "" Then
                            Return False

                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' LastName follows the same lookup and design-mode rule as FirstName and MiddleName.
            Return Contact2ID_ContactLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LastName_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact2ID_LastName", result) = False Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LastName")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        If Contact2ID_LastName = "" Then
                            Return False

                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' KnownAs allows 100 characters, the same as ContactName, and has "(KnownAs Value)" as its
    ''' design-mode placeholder.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            Return Contact2ID_ContactLK?.KnownAs
        End Get
    End Property

    Public ReadOnly Property Contact2ID_KnownAs_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact2ID_KnownAs", result) = False Then
                result = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact2ID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_KnownAs")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        ' With no alternative name recorded, KnownAs is hidden in list view but
                        ' still shown in other views.
                        If Contact2ID_KnownAs = "" Then
                            Return False

                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Email is taken from the Contact2ID contact, so it changes when a different contact
            ' is assigned through Contact2ID_ContactLK.
            Return Contact2ID_ContactLK?.Email
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Email_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Contact2ID_Email", result) = False Then
                result = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Email")
                Case CheckVisibilityEnum.Hir
                    Return False
                Case CheckVisibilityEnum.Vis
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.List Then
                        ' An empty or missing email hides the column in list view, while a Hir
                        ' result hides it in every view.
                        If Contact2ID_Email = "" Then
                            Return False

                        End If

                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail reads the second email column of the Contact2ID contact, with a limit of 100
    ''' characters.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return Contact2ID_ContactLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property Contact2ID_WorkEmail_Label As String
        Get
            Dim result = ""
            ' When no user label is defined for Contact2ID_WorkEmail, the text falls back to the
            ' WorkEmail language entry with "Work Email" as its default.
            If UserGetLabelDsc("Contact2ID_WorkEmail", result) = False Then
                result = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If

            Return result
        End Get
    End Property

#End Region 'Properties

End Class
