' Exposes a resource record's teacher contact details, the child collections that
' IActivityServiceViewModel requires, and the resource's location and category rules as bindable
' properties. Each TeacherID_ field reads through TeacherID_TeacherLK and comes as a trio: a
' value, a label, and a visibility flag. The label takes a user override first and falls back to
' the language table. Visibility combines UserCodeCheckVisibility with ViewMode. Collection
' setters go through ChangePropertyValue and notify only on a real change, while
' ResourceLocationType and the WithTeacher/WithSchool flags clear fields that no longer fit the
' chosen location. InitialiseViewModel builds the activity, ledger and assignment collections
' before base initialisation, and ViewModeChanged passes this object's ViewMode on to the
' assignment collection.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

#Region "Userfields"
#Region "Activities, Ledger Entries, Diaries"

#End Region

#End Region

#Region "Public Properties"

#Region "LK Fields"
#Region "Contact - FirstName - FirstName"
    ''' <summary>
    ''' Visibility is decided in two stages. A user-code rule wins when it answers Show or Hide, and
    ''' any other unrecognised answer hides the field. Only Notspecified falls back to the view
    ''' mode. In Standard mode an empty value hides the field. Because VB string equality treats
    ''' Nothing as "", a Nothing value is hidden too. Every other view mode shows the field even
    ''' when it is blank.
    ''' </summary>
    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            ' The key passed here matches the property name, so a per-field user rule can target
            ' this one field alone.
            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            ' With no user rule, Standard mode and FirstName Nothing, this
                            ' comparison is True and the field is hidden.
                            If TeacherID_FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region
#Region "Contact - LastName - LastName"
    ''' <summary>
    ''' The attribute ties the property to the LastName column of tblContact with a 30-character
    ''' limit; the value itself is read-only here and comes from the teacher lookup.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            ' In design mode fixed sample text is returned, so a designer can render the field
            ' without any teacher lookup loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            ' The null-conditional read yields Nothing when TeacherID_TeacherLK is not set, and
            ' the visibility rule below treats that the same as an empty surname.
            Return TeacherID_TeacherLK?.LastName
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim strLabel As String = ""
            ' A user-defined label wins when UserGetLabelDsc reports success. Otherwise the
            ' language table is asked for key LastName, with "Last Name" returned if it has no
            ' entry.
            If Not UserGetLabelDsc("TeacherID_LastName", strLabel) Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule as the first name. For example, with no user rule, Standard mode and a
    ''' blank surname, the Notspecified branch reaches the empty check and returns False.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            If TeacherID_LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - Email - Email"
    ''' <summary>
    ''' Email maps to tblContact.Email with a 100-character limit; like the other contact fields it
    ''' cannot be set through this view model.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            ' Returns Nothing rather than throwing when no teacher lookup is present.
            Return TeacherID_TeacherLK?.Email
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_Email", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            ' A teacher without an email address hides this row in Standard mode
                            ' unless a user rule forces Show.
                            If TeacherID_Email = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - WorkEmail - WorkEmail"
    ''' <summary>
    ''' WorkEmail is a separate 100-character column, independent of Email, with its own label key
    ''' and visibility rule.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If
            Return TeacherID_TeacherLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_WorkEmail", strLabel) Then
                ' The language key WorkEmail falls back to the spaced text "Work Email" when the
                ' table has no entry.
                Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            If TeacherID_WorkEmail = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - Mobile1  - Mobile1 "
    ''' <summary>
    ''' Mobile1 is limited to 20 characters in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Return TeacherID_TeacherLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_Mobile1", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            ' An empty or Nothing mobile number hides the row only in Standard
                            ' mode; other modes still show it.
                            If TeacherID_Mobile1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - AddressLine1  - AddressLine1 "
    ''' <summary>
    ''' The address fields share one 50-character limit, while PostCode below allows only 10.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Return TeacherID_TeacherLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_AddressLine1", strLabel) Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            ' A blank first address line hides only this row; AddressLine2 and the
                            ' other address rows decide their own visibility separately.
                            If TeacherID_AddressLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - AddressLine2  - AddressLine2 "
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Return TeacherID_TeacherLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_AddressLine2", strLabel) Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            If TeacherID_AddressLine2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - Town  - Town "
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            ' Town reads straight from the teacher lookup with no formatting or trimming.
            Return TeacherID_TeacherLK?.Town
        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_Town", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Town")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            If TeacherID_Town = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - County  - County "
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            ' County, like Town, is Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.County
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_County", strLabel) Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_County")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            If TeacherID_County = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - PostCode  - PostCode "
    ''' <summary>
    ''' PostCode maps to a 10-character column in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            Return TeacherID_TeacherLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_PostCode", strLabel) Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PostCode")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            ' The empty test is a plain equality check, so a post code made only
                            ' of spaces is not treated as empty and stays visible.
                            If TeacherID_PostCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - ZendevioContactID  - ZendevioContactID "
    ''' <summary>
    ''' This field is a nullable Guid rather than text, so no MaxLength is given and its emptiness
    ''' test below differs from the string fields.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a fixed Guid value instead of sample text, because the property
            ' type is Guid?.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            Return TeacherID_TeacherLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_ZendevioContactID", strLabel) Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Standard
                            ' A Guid? has no empty string, so "empty" here means Nothing: a
                            ' teacher without this ID, or no teacher at all, is hidden in Standard
                            ' mode.
                            If TeacherID_ZendevioContactID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Contact - BlockAllCommunication  - BlockAllCommunication "
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' If(..., False) collapses the nullable result of the null-conditional read, so a
            ' missing teacher reports False rather than Nothing.
            Return If(TeacherID_TeacherLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TeacherID_BlockAllCommunication", strLabel) Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                ' A Boolean has no empty state, so with no user rule the flag is shown in every
                ' view mode, including Standard.
                Case CheckVisibilityEnum.Notspecified
                    Dim x = ViewMode
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region

#Region "Additional ViewModel Fields (Not In Schema)"
    ''' <summary>
    ''' The collection properties share one pattern. ChangePropertyValue updates the backing field
    ''' and reports whether it changed. PropertyChanged is raised only on a True result, so
    ''' assigning the instance already held raises nothing.
    ''' </summary>
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Part of IActivityServiceViewModel, but not among the collections InitialiseViewModel creates
    ''' here, so it keeps whatever value its backing field holds until something assigns it.
    ''' </summary>
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value, "") Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property

    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property

    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(m_ActivityPlanViewModelCollection, value, "") Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property

    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Created in InitialiseViewModel. ViewModeChanged pushes this object's ViewMode into it, so it
    ''' is the only child collection kept in step with view-mode changes here.
    ''' </summary>
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value, "") Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' These interface flags are constant False for a resource. Consumers of
    ''' IActivityServiceViewModel therefore never take their schedule, diary, finance or
    ''' payment-schedule paths for it.
    ''' </summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView

        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Private wrappers over their backing fields; unlike the public properties they raise no
    ''' change notification.
    ''' </summary>
    Private Property HiresLoaded As Boolean
        Get
            Return _HiresLoaded
        End Get
        Set(value As Boolean)
            _HiresLoaded = value
        End Set
    End Property

    Private Property AssignmentsLoaded As Boolean
        Get
            Return _AssignmentsLoaded
        End Get
        Set(value As Boolean)
            _AssignmentsLoaded = value
        End Set
    End Property


    ''' <summary>
    ''' Maps the stored code to display text: "W" gives "Store", "D" gives "At School/Teacher", and
    ''' any other code, including an unset one, gives an empty string.
    ''' </summary>
    Public ReadOnly Property ResourceLocationTypeDsc As String
        Get
            Select Case ResourceLocationType
                Case "W"
                    Return "Store"
                Case "D"
                    Return "At School/Teacher"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Setting the location type also resets the fields belonging to the other kind of location, so
    ''' a record never keeps both a store location and a teacher or school holder.
    ''' </summary>
    Public Property ResourceLocationType As String
        Get
            Return m_ResourceLocationType
        End Get
        Set(value As String)
            ' Nothing is ignored entirely: the old value is kept and no notification is raised.
            If value Is Nothing Then
                Exit Property
            End If
            m_ResourceLocationType = value
            ' Only "W" and "D" trigger clearing; any other non-Nothing code is stored without
            ' touching related fields.
            Select Case value
                Case "W"
                    ' Switching to "W" clears the IDs and also sets both With flags to False. When
                    ' a flag actually changes, its own setter clears the same ID again.
                    TeacherID = Nothing
                    SchoolID = Nothing
                    WithTeacher = False
                    WithSchool = False
                Case "D"
                    ' Switching to "D" drops the store location, its checked state and the section
                    ' text, leaving teacher and school fields as they were.
                    ResourceLocation = Nothing
                    ResourceLocation_IsChecked = False
                    LocationSection = ""
                Case Else

            End Select
            ' Raised on every non-Nothing assignment, even when the code is unchanged, because
            ' this setter does not go through ChangePropertyValue.
            RaisePropertyChanged("ResourceLocationType")
        End Set
    End Property

    Public ReadOnly Property ResourceLocationType_ToolTip As String
        Get
            Return "Select the type of location in which this resource is held"
        End Get
    End Property


    ''' <summary>
    ''' Whether the resource is held with a teacher. Setting it to False clears TeacherID.
    ''' </summary>
    Public Property WithTeacher As Boolean
        Get
            Return m_WithTeacher
        End Get
        Set(value As Boolean)
            ' Only a real change does anything. Turning the flag off clears TeacherID, and turning
            ' it on only marks the record Modified.
            If ChangePropertyValue(m_WithTeacher, value, "") Then
                RaisePropertyChanged("WithTeacher")
                If value = False Then
                    TeacherID = Nothing
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property WithSchool As Boolean
        Get
            Return m_WithSchool
        End Get
        Set(value As Boolean)
            ' Mirrors WithTeacher for SchoolID: False clears the ID, True sets Modified, and
            ' re-assigning the current value has no effect.
            If ChangePropertyValue(m_WithSchool, value, "") Then
                RaisePropertyChanged("WithSchool")
                If value = False Then
                    SchoolID = Nothing
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Requires a selected category but then checks the whole AvailableResourceCategoryLK list. For
    ''' example, with any category chosen and one available entry of type "I", this returns True;
    ''' with no category chosen it is False whatever the list holds.
    ''' </summary>
    Public ReadOnly Property OfferInstrumentResourceCategoryType As Boolean
        Get
            If ResourceCategory_ResourceCategoryLK IsNot Nothing Then
                Return (AvailableResourceCategoryLK.Any(Function(x) x.ResourceCategoryType = "I"))
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the instrument flag, testing for an available category of type "M".
    ''' </summary>
    Public ReadOnly Property OfferSheetMusicResourceCategoryType As Boolean
        Get
            If ResourceCategory_ResourceCategoryLK IsNot Nothing Then
                Return (AvailableResourceCategoryLK.Any(Function(x) x.ResourceCategoryType = "M"))
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule, testing for an available category of type "C".
    ''' </summary>
    Public ReadOnly Property OfferCostumeResourceCategoryType As Boolean
        Get
            If ResourceCategory_ResourceCategoryLK IsNot Nothing Then
                Return (AvailableResourceCategoryLK.Any(Function(x) x.ResourceCategoryType = "C"))
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule, testing for an available category of type "E".
    ''' </summary>
    Public ReadOnly Property OfferEquipmentResourceCategoryType As Boolean
        Get
            If ResourceCategory_ResourceCategoryLK IsNot Nothing Then
                Return (AvailableResourceCategoryLK.Any(Function(x) x.ResourceCategoryType = "E"))
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read from the selected category lookup; Nothing when no category is chosen.
    ''' </summary>
    <VSEditor("tblResource", "ResourceCategoryType", MaxLength:=256)>
    Public ReadOnly Property ResourceCategoryType As String
        Get
            Return ResourceCategory_ResourceCategoryLK?.ResourceCategoryType
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Label As String
        Get
            Dim s As String = ""
            ' A user label replaces the text; otherwise the language key is used, with the raw
            ' property name as its fallback.
            If Not UserGetLabelDsc("ResourceCategoryType", s) Then
                Return XperiosLanguage.GetLanguageString("ResourceCategoryType", "ResourceCategoryType")
            End If
            Return s
        End Get
    End Property

    ReadOnly Property ResourceCategoryType_Visible As Boolean
        Get
            ' Shown only while the item model reports itself as newly added; with no model it is
            ' hidden.
            If ItemModel Is Nothing Then Return False
            Return (ItemModel.IsAdded)
        End Get
    End Property


    Public Overloads ReadOnly Property ResourceCategoryType_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence. An empty or Nothing result falls back to
            ' the fixed prompt, since VB treats Nothing = "" as True.
            Dim s As String = UserDefinedToolTip("ResourceCategoryType")
            If s = "" Then
                s = "Enter ResourceCategoryType"
            End If
            Return s
        End Get
    End Property


    Public ReadOnly Property QuantityAvailable As Integer
        Get
            ' No clamping is applied. Quantity 10 with QuantityOut 3 gives 7, while 2 with 5 out
            ' gives -3.
            Return Quantity - QuantityOut
        End Get
    End Property

    Public ReadOnly Property QuantityAvailable_Label As String
        Get
            ' This label has no user-override step, unlike the contact labels; only the language
            ' table can change it.
            Return XperiosLanguage.GetLanguageString("QuantityAvailable_Label", "Quantity Availiable")
        End Get
    End Property


    Public ReadOnly Property QuantityAvailable_Visible As Boolean
        Get
            ' With no category selected the available count is hidden.
            If ResourceCategory_ResourceCategoryLK Is Nothing Then Return False
            ' Codes "I" and "E" hide the count and "C" and "M" show it. Any other code falls
            ' through the Select and is shown by the final Return True.
            Select Case ResourceCategory_ResourceCategoryLK.ResourceCategoryType
                Case "I"
                    Return False
                Case "E"
                    Return False
                Case "C"
                    Return True
                Case "M"
                    Return True
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same change-notification pattern as the interface collections, but not part of
    ''' IActivityServiceViewModel and not created in InitialiseViewModel.
    ''' </summary>
    Public Property ResourceRepairViewModelCollection As ResourceRepairViewModelCollection
        Get
            Return m_ResourceRepairViewModelCollection
        End Get
        Set(value As ResourceRepairViewModelCollection)
            If ChangePropertyValue(m_ResourceRepairViewModelCollection, value, "") Then
                RaisePropertyChanged("ResourceRepairViewModelCollection")
            End If
        End Set
    End Property


#End Region

#Region "Base Methods"

    Public Overrides Sub InitialiseViewModel()

        ' Each collection receives this object in both of its first two arguments, with False as
        ' the third.
        ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
        ' The pupil-activity grid is configured to show pupil details, the debtor and the debtor
        ' contact name before that collection is initialised.
        PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False) With {.ShowPupilDetailsInGrid = True, .ShowDebtor = True, .ShowDebtorContactNameInGrid = True}
        ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)
        ' The pupil-activity collection is the only child initialised explicitly here. It runs
        ' before MyBase.InitialiseViewModel, so base initialisation finds all four collections
        ' already assigned.
        PupilActivityViewModelCollection.InitialiseViewModel()
        MyBase.InitialiseViewModel()

    End Sub

    Public ReadOnly Property IconColour As StandardColoursEnum
        Get
            ' The colour comes from the resource lookup when one is loaded; otherwise
            ' BackgroundContrast2 is used.
            If LKResourceViewModel IsNot Nothing Then
                Return LKResourceViewModel.LookupIconColour
            Else
                Return StandardColoursEnum.BackgroundContrast2
            End If
        End Get

    End Property

    ''' <summary>
    ''' Tab captions are fixed English strings and do not pass through the language table.
    ''' </summary>
    Public ReadOnly Property TabDetail_Label As String
        Get
            Return "Detail"
        End Get
    End Property

    Public ReadOnly Property TabHires_Label As String
        Get
            Return "Hires"
        End Get
    End Property

    Public ReadOnly Property TabAssignments_Label As String
        Get
            Return "Assignments"
        End Get
    End Property

    Public ReadOnly Property TabRepairs_Label As String
        Get
            Return "Repairs"
        End Get
    End Property

    Public ReadOnly Property IconPic As String
        Get
            ' Without a resource lookup there is no icon name, so Nothing is returned rather than
            ' a default.
            If LKResourceViewModel Is Nothing Then Return Nothing
            ' "I" maps to Instrument, "C" to Costume, and both "M" and "S" to SheetMusic. Every
            ' other code, including "E" and an empty one, falls to Equipment.
            Select Case LKResourceViewModel.ResourceCategoryType
                Case "I"
                    Return "Instrument"
                Case "C"
                    Return "Costume"
                Case "M", "S"
                    Return "SheetMusic"
                Case Else
                    Return "Equipment"
            End Select
        End Get
    End Property


    Public Overrides Sub ViewModeChanged()
        ' Propagates the new mode before the base handler runs; the null check covers calls made
        ' before InitialiseViewModel has created the collection.
        If ResourceAssignmentViewModelCollection IsNot Nothing Then
            ResourceAssignmentViewModelCollection.ViewMode = ViewMode
        End If

        MyBase.ViewModeChanged()
    End Sub

#End Region

End Class
