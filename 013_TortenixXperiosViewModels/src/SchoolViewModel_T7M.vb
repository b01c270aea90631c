' Supplies a school's form with the values, labels and visibility flags for its manager's contact
' fields and its ward fields, and connects the school to the activity screens of the view model
' above it. Each field is a trio: a value read through Manager_TeacherLK or Ward_WardLK, a label
' that prefers a user-defined text over a language lookup, and a visibility flag. The flag first
' asks UserCodeCheckVisibility and falls back to the view mode only when that answers
' Notspecified. The activity collections and the schedule and diary flags come from RootViewModel
' when it implements IActivityServiceViewModel. BeforeGetItem resets load state and the dependants
' mask, and FilterLookup narrows the ward and prospectus lookup lists.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region "Contact Details"
    ''' <summary>
    ''' Visibility is decided in two stages. UserCodeCheckVisibility, overridden at the end of the
    ''' class, can force Show or Hide, and only when it answers Notspecified does the view mode
    ''' decide. Manager_LastName is not among the names that override handles, so it gets
    ''' Notspecified. The field is then shown in every mode except View, where it also needs a
    ''' value.
    ''' </summary>
    Public Overloads ReadOnly Property Manager_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "". A last name that
                            ' is empty, or Nothing because no manager is linked, therefore gives
                            ' False and hides the field when only viewing, while any non-empty
                            ' name gives True.
                            Return Not Manager_LastName = ""
                        Case Else
                            Return True
                    End Select
                ' Any value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Teaching and Learning Contact Details"


#Region "Manager Communication Information"
    ''' <summary>
    ''' The attribute ties the property to a table and a column and caps input at the given length.
    ''' Each editor attribute in the file follows this same form.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Overloads ReadOnly Property Manager_Email As String
        Get
            ' In the designer no record is loaded, so a fixed placeholder text is returned without
            ' touching Manager_TeacherLK.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' The null-conditional gives Nothing when no manager record is linked instead of
            ' throwing, and the visibility rule below treats that Nothing as empty.
            Return Manager_TeacherLK?.Email
        End Get
    End Property
    ''' <summary>
    ''' A label defined by the user for this property name wins. UserGetLabelDsc fills Result and
    ''' returns True when such a label exists.
    ''' </summary>
    Public ReadOnly Property Manager_Email_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_Email", Result) Then
                Return Result
            Else
                ' Otherwise the text comes from the language lookup, passing the bare column key
                ' and an English default text.
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same two-stage rule as Manager_LastName_Visible. In View mode the field shows
    ''' only when Manager_Email is non-empty, which is False both for an empty address and when no
    ''' manager is linked.
    ''' </summary>
    Public Overloads ReadOnly Property Manager_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return Not Manager_Email = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public Overloads ReadOnly Property Manager_WorkEmail As String
        Get
            ' The designer gets a placeholder text instead of reading the linked record.
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' Gives Nothing when there is no linked manager record.
            Return Manager_TeacherLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property Manager_WorkEmail_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_WorkEmail", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility does not list Manager_WorkEmail, so only the view-mode rule applies.
    ''' In View mode the field hides when the address is empty or Nothing, and in every other mode
    ''' it shows.
    ''' </summary>
    Public Overloads ReadOnly Property Manager_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return Not Manager_WorkEmail = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Phone numbers are capped at 20 characters by the attribute, against 100 for the e-mail
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public Overloads ReadOnly Property Manager_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Manager_TeacherLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Manager_Mobile1_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_Mobile1", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
        End Get
    End Property
    Public Overloads ReadOnly Property Manager_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a missing mobile number, whether "" or Nothing, hides
                            ' the field.
                            Return Not Manager_Mobile1 = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Manager Address"

    ''' <summary>
    ''' All address fields read from the same linked manager record, so they all become Nothing
    ''' together when Manager_TeacherLK is Nothing. In View mode they then all hide at once.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public Overloads ReadOnly Property Manager_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Manager_TeacherLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Manager_AddressLine1_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_AddressLine1", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same two-stage rule, with no configuration case in the override for address
    ''' names.
    ''' </summary>
    Public Overloads ReadOnly Property Manager_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB compares Nothing equal to "", so an unset first address line
                            ' hides the field in View mode.
                            Return Not Manager_AddressLine1 = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Shares the 50-character cap of the other address lines.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public Overloads ReadOnly Property Manager_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Manager_TeacherLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Manager_AddressLine2_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_AddressLine2", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
        End Get
    End Property
    Public Overloads ReadOnly Property Manager_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return Not Manager_AddressLine2 = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town, County and PostCode are declared without Overloads, unlike most other Manager_
    ''' properties. Otherwise they follow the same value, label and visibility pattern.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Manager_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Manager_TeacherLK?.Town
        End Get
    End Property
    Public ReadOnly Property Manager_Town_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_Town", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same two-stage visibility rule, keyed on Manager_Town.
    ''' </summary>
    Public ReadOnly Property Manager_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return Not Manager_Town = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads County from the linked manager record, or Nothing when there is none.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Manager_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Manager_TeacherLK?.County
        End Get
    End Property
    Public ReadOnly Property Manager_County_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_County", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
        End Get
    End Property
    ''' <summary>
    ''' In View mode this field hides when County is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property Manager_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return Not Manager_County = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Post codes are capped at 10 characters, the shortest limit among the address fields.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Manager_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Manager_TeacherLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Manager_PostCode_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_PostCode", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same two-stage rule; in View mode the post code field shows only when a value is
    ''' stored.
    ''' </summary>
    Public Overloads ReadOnly Property Manager_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return Not Manager_PostCode = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Zendevio Information"
    ''' <summary>
    ''' The contact ID is a nullable Guid, so the attribute gives no maximum length.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public Overloads ReadOnly Property Manager_ZendevioContactID As Guid?
        Get
            ' The designer gets a fixed Guid parsed from a literal instead of the linked record's
            ' value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Gives Nothing both when no manager is linked and when the linked record has no ID.
            Return Manager_TeacherLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Manager_ZendevioContactID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_ZendevioContactID", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
        End Get
    End Property
    ''' <summary>
    ''' The override does not list this name either, so the view mode decides.
    ''' </summary>
    Public Overloads ReadOnly Property Manager_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For a Guid? the empty test is IsNot Nothing rather than a comparison
                            ' with "". In View mode the field therefore shows exactly when an ID
                            ' is stored.
                            Return Manager_ZendevioContactID IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public Overloads ReadOnly Property Manager_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Reads the flag from the linked manager record through the null-conditional operator.
            Return Manager_TeacherLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property Manager_BlockAllCommunication_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Manager_BlockAllCommunication", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
        End Get
    End Property
    ''' <summary>
    ''' The override has no case for this name, so the view-mode branch applies.
    ''' </summary>
    Public Overloads ReadOnly Property Manager_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A Boolean always has a value to display, so without an explicit rule
                            ' the flag is visible in View mode just as in every other mode.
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
#Region "Children Collections"
    ''' <summary>
    ''' The ward fields read from Ward_WardLK and use the same design-mode placeholder approach as
    ''' the manager fields.
    ''' </summary>
    <VSEditor("tblWard", "WardDsc", MaxLength:=100)>
    Public ReadOnly Property Ward_WardDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WardDsc Value)"
            Return Ward_WardLK?.WardDsc
        End Get

    End Property

    ''' <summary>
    ''' Uses the same label rule as the manager fields, keyed on Ward_WardDsc, with "Ward" as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property Ward_WardDsc_Label As String
        Get
            Dim UseCustomLabel As String = ""
            If UserGetLabelDsc("Ward_WardDsc", UseCustomLabel) Then
                Return UseCustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("WardDsc", "Ward")
            End If
        End Get
    End Property

    Public ReadOnly Property Ward_WardDsc_Visible As Boolean
        Get
            ' Ward_WardDsc is one of the names the override handles. The flag is Show only when
            ' local authorities are in use and AvailableWardLK has at least one entry, and Hide
            ' otherwise. Through this class's override the Notspecified branch below is not
            ' reached.
            Select Case UserCodeCheckVisibility("Ward_WardDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' This branch is reached only if UserCodeCheckVisibility answers
                            ' Notspecified for Ward_WardDsc.
                            Return Not Ward_WardDsc = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The local authority is held as a nullable Guid rather than text.
    ''' </summary>
    <VSEditor("tblWard", "LocalAuthority")>
    Public ReadOnly Property Ward_LocalAuthority As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Gives Nothing when no ward record is linked.
            Return Ward_WardLK?.LocalAuthority
        End Get
    End Property

    Public ReadOnly Property Ward_LocalAuthority_Label As String
        Get
            Dim UseCustomLabel As String = ""
            If UserGetLabelDsc("Ward_LocalAuthority", UseCustomLabel) Then
                Return UseCustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
            End If
        End Get
    End Property

    Public ReadOnly Property Ward_LocalAuthority_Visible As Boolean
        Get
            ' Ward_LocalAuthority is not in the override's list, which has only LocalAuthority and
            ' LocalAuthority_LocalAuthorityDsc. This flag therefore falls through to the view-mode
            ' rule.
            Select Case UserCodeCheckVisibility("Ward_LocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field shows only when a local authority Guid is
                            ' present.
                            Return Not Ward_LocalAuthority Is Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' The Archive field has a label and visibility here, keyed on Ward_Archive.
    ''' </summary>
    Public ReadOnly Property Ward_Archive_Label As String
        Get
            Dim UseCustomLabel As String = ""
            If UserGetLabelDsc("Ward_Archive", UseCustomLabel) Then
                Return UseCustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property Ward_Archive_Visible As Boolean
        Get
            ' The override has no case for Ward_Archive, so the Notspecified branch applies.
            Select Case UserCodeCheckVisibility("Ward_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The field is visible in View mode as in every other mode.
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
    ''' The activity collections belong to the root view model, not to the school. This property
    ''' forwards to the root only when the root implements IActivityServiceViewModel.
    ''' </summary>
    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            ' If RootViewModel is Nothing, the null-conditional passes Nothing to
            ' IsAssignableFrom, which returns False. A school with no root therefore takes the
            ' error branch rather than throwing.
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
            Else
                DisplayErrorMessage("Ref to DLInvoiceViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                ' After the error is shown the caller receives Nothing, so users of this
                ' collection must cope with a Nothing result.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Implements the interface member, so activity screens reach the diary through the school
    ''' while the data stays on the root.
    ''' </summary>
    Public ReadOnly Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityClientViewModel.DiaryViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).DiaryViewModelCollection
            Else
                DisplayErrorMessage("Ref to DiaryViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same root check and forwarding as the diary collection, for contact activities.
    ''' </summary>
    Public ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityClientViewModel.ContactActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to ContactActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the root's activity plan collection. BeforeGetItem resets ActivityPlansLoaded on
    ''' the collection obtained through this property.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
            Else
                DisplayErrorMessage("Ref to ActivityPlanViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the root's pupil activity collection, with the same error path when the root
    ''' does not fit.
    ''' </summary>
    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to PupilActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the root's resource assignment collection, with the same check.
    ''' </summary>
    Public ReadOnly Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ResourceAssignmentViewModelCollection
            Else
                DisplayErrorMessage("Ref to ResourceAssignmentViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the root's IsChildOnScheduleView, meaning whether the root shows its child on the
    ''' schedule view. The school's own tab state is IsOnScheduleView below.
    ''' </summary>
    Public ReadOnly Property IsParentOnScheduleView As Boolean Implements IActivityClientViewModel.IsParentOnScheduleView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
            Else
                DisplayErrorMessage("Ref to IsOnScheduleView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                ' Returning Nothing from a Boolean property yields False. A missing or unsuitable
                ' root therefore reads as not on the schedule view, after the error is shown.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the root's IsChildOnDiaryView, with the same check and error path.
    ''' </summary>
    Public ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
            Else
                DisplayErrorMessage("Ref to IsOnDiaryView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                ' As above, Nothing here is False.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' IsOnScheduleView is True only for tab index 1, and IsOnDiaryView only for index 2, so the
    ''' two are never True together. For example, index 0 makes both False.
    ''' </summary>
    Public ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
        Get
            Return SelectedTabIndex = 1
        End Get
    End Property

    Public ReadOnly Property IsOnDiaryView As Boolean Implements IActivityClientViewModel.IsOnDiaryView
        Get
            Return SelectedTabIndex = 2
        End Get
    End Property


    ''' <summary>
    ''' Forwarded straight to ContactViewModel, without the root type check the activity collections
    ''' use.
    ''' </summary>
    Public ReadOnly Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
        Get
            Return ContactViewModel.NonWorkingTimeViewModelCollection
        End Get
    End Property

    Public Property ShowContactInfomation As Boolean
        Get
            Return m_ShowContactInfomation
        End Get
        Set(value As Boolean)
            ' The change event is raised only when ChangePropertyValue reports that the stored
            ' value changed, so setting the same value again sends no notification.
            If ChangePropertyValue(m_ShowContactInfomation, value, "") Then
                RaisePropertyChanged("ShowContactInfomation")
            End If
        End Set
    End Property


    ''' <summary>
    ''' A school reports the Place category whatever its data.
    ''' </summary>
    Public ReadOnly Property ContactCategory As XperiosEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return XperiosEnums.ContactCategoryEnum.Place
        End Get
    End Property

    ''' <summary>
    ''' Unlike the field labels, this one skips UserGetLabelDsc and goes straight to the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property SummaryText_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SummaryText_Label", "This area will contain some summary area regarding tuition at the school")
        End Get
    End Property


#End Region

#Region "Other view models"

    Public Property ProspectusItemViewModelCollection As ProspectusItemViewModelCollection
        Get
            Return m_ProspectusItemViewModelCollection
        End Get
        Set(value As ProspectusItemViewModelCollection)
            ' Notification follows the same rule as ShowContactInfomation: it is raised only when
            ' ChangePropertyValue reports a change.
            If ChangePropertyValue(m_ProspectusItemViewModelCollection, value, "") Then
                RaisePropertyChanged("ProspectusItemViewModelCollection")
            End If
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Holds the configuration-driven visibility rules. Names listed here are forced to Show or
    ''' Hide by the current configuration, and every other name gets Notspecified, so the property's
    ''' own view-mode rule applies. A field's base name and its display-property name are listed
    ''' together so that either lookup gets the same answer.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "Area",
                 "Area_AreaDsc"
                ' The Area fields follow the UseArea setting alone.
                Return If(XperiosViewModel.CurrentConfiguration.UseArea,
                             TortenixCoreEnums.CheckVisibilityEnum.Show,
                             TortenixCoreEnums.CheckVisibilityEnum.Hide
                             )

            Case "LocalAuthority",
                 "LocalAuthority_LocalAuthorityDsc"
                ' The local authority fields follow the UseLocalAuthority setting alone.
                Return If(XperiosViewModel.CurrentConfiguration.UseLocalAuthority,
                             TortenixCoreEnums.CheckVisibilityEnum.Show,
                             TortenixCoreEnums.CheckVisibilityEnum.Hide
                             )

            Case "Ward",
                 "Ward_WardDsc"

                ' AndAlso short-circuits, so Count is read only when AvailableWardLK exists. For
                ' example, with UseLocalAuthority on but an empty ward list, the field is hidden.
                Return If(XperiosViewModel.CurrentConfiguration.UseLocalAuthority AndAlso AvailableWardLK IsNot Nothing AndAlso AvailableWardLK.Count > 0,
                             TortenixCoreEnums.CheckVisibilityEnum.Show,
                             TortenixCoreEnums.CheckVisibilityEnum.Hide
                             )

            ' The Funding group also lists the _Visible name itself, so a lookup by that name gets
            ' the same configured answer.
            Case "Funding",
                 "Funding_FundingDsc",
                 "Funding_FundingDsc_Visible"
                Return If(XperiosViewModel.CurrentConfiguration.UseFunding,
                             TortenixCoreEnums.CheckVisibilityEnum.Show,
                             TortenixCoreEnums.CheckVisibilityEnum.Hide
                             )
            Case Else
                ' Every name not listed falls through to the caller's own view-mode rule.
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
    End Function

    ''' <summary>
    ''' Prepares state before an item is fetched. The mask sets which dependants are read with the
    ''' record, and the activity-plan list and prospectus flag start empty, so nothing from an
    ''' earlier record counts as already loaded.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        IncludeDependantsMask = IncludeDependantsMasks.ActivityParent
        ' A new list is assigned rather than the old one being cleared, so any holder of the old
        ' list keeps its contents.
        ActivityPlanViewModelCollection.ActivityPlansLoaded = New List(Of Guid)
        ProspectusLoaded = False
    End Sub

    ''' <summary>
    ''' Narrows a lookup list chosen by name. Lists not named here get the base class's filtering.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case NameOf(Ward)
                ' With no local authority chosen, the ward lookup returns Nothing rather than any
                ' list.
                If LocalAuthority Is Nothing Then
                    Return Nothing
                Else
                    ' Keeps only wards whose LocalAuthority equals the school's. For example, with
                    ' authority A chosen, the wards of A remain and wards of other authorities are
                    ' dropped. The null-conditional turns a Nothing input list into Nothing.
                    Return LKList?.Where(Function(a0) DirectCast(a0, ILKWardViewModel).LocalAuthority = LocalAuthority).ToList
                End If

            Case NameOf(Prospectus)
                ' Only prospectus entries marked Assignable stay in the list.
                Return LKList.Where(Function(x) DirectCast(x, ILKProspectusViewModel).Assignable).ToList
            Case Else
                ' Any other lookup name is handed to the base class's FilterLookup unchanged.
                Return MyBase.FilterLookup(Of T)(LKName, LKList)
        End Select

    End Function


    ''' <summary>
    ''' The dependants a school's card reads with its record: as the parent of activities it
    ''' shows its contacts, rooms and subsidies.
    ''' </summary>
    Public Enum IncludeDependantsMasks
        ''' <summary>
        ''' Or merges the three dependant flags into the single value that BeforeGetItem assigns to
        ''' IncludeDependantsMask.
        ''' </summary>
        ActivityParent = SchoolDependantEnum.ContactAssociationModel Or SchoolDependantEnum.VenueRoomModel Or SchoolDependantEnum.SubsidyModel
    End Enum

End Class
