' Exposes fields of the group's centre lookup and service-type lookup to a record card, each with
' a value getter, a label and a visibility flag. Value getters read through CentreID_CentreLK or
' ServiceType_ServiceTypeLK with null-conditional access, so an unresolved lookup yields Nothing,
' 0 or False rather than an exception. Labels come from the UserGetLabelDsc hook first and fall
' back to EnsembleViewModel.GetTextString. Visibility comes from UserCodeCheckVisibility, and on
' Standard it hides empty values in View mode. ServiceType_ServiceTypeLK caches its match in
' m_ServiceType_ServiceTypeLK, and its setter writes the chosen ID back to ServiceType and sets
' Modified.
Imports System.Data.SqlClient
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.GroupModel)

#Region " Ensemble Designer Part "

#Region " Lookups "

    ''' <summary>
    ''' The label resolves in two steps. UserGetLabelDsc is asked first with the key
    ''' "CentreID_ContactName", and only when it returns False does the getter fall back to
    ''' GetTextString with the key "ContactName" and the default "Contact Name". When the hook
    ''' returns True, LabelText is returned as the hook leaves it. Every _Label property below
    ''' follows this shape with its own keys.
    ''' </summary>
    Public ReadOnly Property CentreID_ContactName_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_ContactName", LabelText) Then LabelText = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Return LabelText
        End Get
    End Property

    ''' <summary>
    ''' Hidden and Visible from the hook are final, and any value outside the three named cases
    ''' hides the field. Standard shows the field in every mode except View, where an empty value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property CentreID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing a string to "" with = is also True when the
                        ' string is Nothing, so this one test hides the field for both an empty
                        ' and a missing contact name.
                        If CentreID_ContactName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the source table and column that this read-only value mirrors.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblCentre", "Area")>
    Public ReadOnly Property CentreID_Area As Guid?
        Get
            ' In design mode the getter returns a fixed Guid and never reads the centre lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When no centre lookup is resolved, the null-conditional access yields an empty Guid?
            ' instead of throwing.
            Return CentreID_CentreLK?.Area
        End Get
    End Property

    Public ReadOnly Property CentreID_Area_Label As String
        Get
            Dim LabelText As String = ""
            ' Same two-step lookup as the other labels: hook key "CentreID_Area", fallback key
            ' "Area" with default "Area".
            If Not UserGetLabelDsc("CentreID_Area", LabelText) Then LabelText = EnsembleViewModel.GetTextString("Area", "Area")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Guid? fields are tested with HasValue rather than against "". For
                        ' example, in View mode with no centre, CentreID_Area is Nothing, HasValue
                        ' is False and the field is hidden; in any other mode it still shows.
                        If Not CentreID_Area.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblCentre", "Manager")>
    Public ReadOnly Property CentreID_Manager As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The manager is read from the same centre lookup as the area, so both become empty
            ' together when the lookup is missing.
            Return CentreID_CentreLK?.Manager
        End Get
    End Property

    Public ReadOnly Property CentreID_Manager_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_Manager", LabelText) Then LabelText = EnsembleViewModel.GetTextString("Manager", "Manager")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same HasValue rule as the area: a missing manager hides the field only
                        ' in View mode.
                        If Not CentreID_Manager.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblCentre", "FinancialCode", MaxLength:=50)>
    Public ReadOnly Property CentreID_FinancialCode As String
        Get
            ' In design mode a fixed sample string is returned so the field renders without a
            ' centre lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(FinancialCode Value)"
            ' Nothing here when the lookup is missing; the View-mode test below treats that the
            ' same as "".
            Return CentreID_CentreLK?.FinancialCode
        End Get
    End Property

    Public ReadOnly Property CentreID_FinancialCode_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_FinancialCode", LabelText) Then LabelText = EnsembleViewModel.GetTextString("FinancialCode", "Financial Code")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_FinancialCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_FinancialCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in View mode with FinancialCode Nothing, Nothing = "" is True,
                        ' so the getter returns False. With "AB12" it returns True.
                        If CentreID_FinancialCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CentreID_Email As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(Email Value)"
            ' This value and the contact fields that follow are read from the same
            ' LKCentreViewModel instance as the tblCentre fields above, even though the attribute
            ' names tblContact.
            Return CentreID_CentreLK?.Email
        End Get
    End Property

    Public ReadOnly Property CentreID_Email_Label As String
        Get
            Dim LabelText As String = ""
            ' Hook key "CentreID_Email", fallback key "Email" with default "Email".
            If Not UserGetLabelDsc("CentreID_Email", LabelText) Then LabelText = EnsembleViewModel.GetTextString("Email", "Email")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hides an absent email only in View mode; Edit and other modes always
                        ' return True on Standard.
                        If CentreID_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CentreID_WorkEmail As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(WorkEmail Value)"
            ' Work email is a separate member of the centre lookup from Email, with its own
            ' visibility and label keys.
            Return CentreID_CentreLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property CentreID_WorkEmail_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_WorkEmail", LabelText) Then LabelText = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty work email hides only this field and does not affect
                        ' CentreID_Email_Visible.
                        If CentreID_WorkEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CentreID_Mobile1 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(Mobile1 Value)"
            ' Returns Nothing when no centre lookup is resolved, like every other centre string
            ' here.
            Return CentreID_CentreLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property CentreID_Mobile1_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_Mobile1", LabelText) Then LabelText = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A mobile number of "" or Nothing is hidden in View mode, and any
                        ' non-empty string shows.
                        If CentreID_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine1 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(AddressLine1 Value)"
            ' Address lines pass straight through from the centre lookup without trimming or
            ' formatting.
            Return CentreID_CentreLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine1_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_AddressLine1", LabelText) Then LabelText = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Each address line is tested on its own, so a centre with AddressLine1
                        ' set and AddressLine2 empty shows only the first line in View mode.
                        If CentreID_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine2 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(AddressLine2 Value)"
            ' Nothing when the lookup is missing; see the View-mode test below.
            Return CentreID_CentreLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine2_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_AddressLine2", LabelText) Then LabelText = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same empty-string rule as AddressLine1, applied to this line alone.
                        If CentreID_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property CentreID_Town As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(Town Value)"
            ' Town is read directly from the centre lookup.
            Return CentreID_CentreLK?.Town
        End Get
    End Property

    Public ReadOnly Property CentreID_Town_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_Town", LabelText) Then LabelText = EnsembleViewModel.GetTextString("Town", "Town")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing town hides the field only when ViewMode is View.
                        If CentreID_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property CentreID_County As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(County Value)"
            ' County is read directly from the centre lookup.
            Return CentreID_CentreLK?.County
        End Get
    End Property

    Public ReadOnly Property CentreID_County_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_County", LabelText) Then LabelText = EnsembleViewModel.GetTextString("County", "County")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing county hides the field only in View mode.
                        If CentreID_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property CentreID_PostCode As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(PostCode Value)"
            ' Post code comes from the centre lookup unchanged.
            Return CentreID_CentreLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property CentreID_PostCode_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_PostCode", LabelText) Then LabelText = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing post code hides the field in View mode and shows it
                        ' in every other mode.
                        If CentreID_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblCentre", "Archive")>
    Public ReadOnly Property CentreID_Archive As Boolean
        Get
            ' Design mode yields False for this Boolean field.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return False
            ' The lookup is read once into a local. A missing centre gives False, because a
            ' non-nullable Boolean cannot carry Nothing.
            Dim Centre As LKCentreViewModel = CentreID_CentreLK
            If Centre Is Nothing Then Return False
            Return Centre.Archive
        End Get
    End Property

    Public ReadOnly Property CentreID_Archive_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID_Archive", LabelText) Then LabelText = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property CentreID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Standard shows the field in every mode, View included. Unlike the text and
                    ' Guid fields there is no emptiness test, so False is shown like True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolves the service-type lookup item for the current ServiceType. The getter caches the
    ''' match, and the setter pushes a chosen item's ID back into ServiceType. Every ServiceType_*
    ''' value below reads through this property.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get

            ' With no lookup list the getter returns Nothing but leaves the cached field
            ' untouched. A cached item is kept, though not returned, until a list exists.
            If ServiceTypeLK Is Nothing Then Return Nothing

            ' If the ID hasn't been set yet, then retrieve the view model from the list of lookup objects
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> Me.ServiceType Then

                ' Clearing first means an ID with no match in the list returns Nothing rather than
                ' the previously cached item.
                m_ServiceType_ServiceTypeLK = Nothing

                ' Using a for loop for performance
                For Each instance In ServiceTypeLK
                    ' The first entry whose ID equals ServiceType wins, and later entries with the
                    ' same ID are never reached. When nothing matches, the cached field stays
                    ' Nothing, so the search runs again on every read.
                    If instance.ID = Me.ServiceType Then
                        m_ServiceType_ServiceTypeLK = instance
                        Exit For
                    End If
                Next

            End If

            ' On a cache hit no search runs: the cached item is returned while its ID still equals
            ' ServiceType.
            Return m_ServiceType_ServiceTypeLK

        End Get
        Set(value As LKServiceTypeViewModel)
            ' The value is stored before the comparison. Assigning Nothing clears the cache but
            ' leaves ServiceType unchanged, so the next read searches again by the existing ID.
            m_ServiceType_ServiceTypeLK = value
            ' Example: with ServiceType 5, assigning an item whose ID is 7 sets ServiceType to 7
            ' and Modified to True. Assigning an item whose ID is already 5 changes neither.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso Me.ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                Me.ServiceType = m_ServiceType_ServiceTypeLK.ID
                Me.Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_DisplayName As String
        Get

            ' In design mode a fixed text is returned without resolving the lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
            ' A missing list or an unmatched ID gives Nothing here rather than an exception.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.DisplayName

        End Get
    End Property

    <Tortenix.Core.VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(ServiceTypeDsc Value)"
            ' Nothing when no service-type item is resolved.
            Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim LabelText As String = ""
            ' Hook key "ServiceType_ServiceTypeDsc", fallback key "ServiceTypeDsc" with default
            ' "Service Type".
            If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", LabelText) Then LabelText = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing description hides the field in View mode only.
                        If ServiceType_ServiceTypeDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            ' Design mode returns category 1, which the formatted property below shows as "Centre
            ' Direct Tuition".
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return 1
            ' The lookup is resolved once into a local. A missing item gives 0, because Byte
            ' cannot hold Nothing.
            Dim ServiceTypeItem As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' A category of 0 matches no case in ServiceType_ServiceTypeCategory_Formatted and so
            ' formats as "".
            If ServiceTypeItem Is Nothing Then Return 0
            Return ServiceTypeItem.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            ' UserGetFormattedValue is asked first; the built-in text below is used only when it
            ' returns False, and the hook's text is returned otherwise.
            Dim FormattedText As String = ""
            If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", FormattedText) Then
                ' Cases match exact values, so listing 10 after 1 has no effect. Example: category
                ' 10 gives "Indirect Tuition" and category 8 gives "Pupil 1 to 1 Tuition".
                Select Case ServiceType_ServiceTypeCategory
                    Case 1
                        FormattedText = "Centre Direct Tuition"
                    Case 10
                        FormattedText = "Indirect Tuition"
                    Case 2
                        FormattedText = "Event"
                    Case 3
                        FormattedText = "School Direct Tuition"
                    Case 4
                        FormattedText = "Group Membership"
                    Case 5
                        FormattedText = "Audition"
                    Case 6
                        FormattedText = "Hire"
                    Case 7
                        FormattedText = "Exams Sessions"
                    Case 8
                        FormattedText = "Pupil 1 to 1 Tuition"
                    Case 9
                        FormattedText = "Study"
                    ' Any value outside 1 to 10, including the 0 from a missing lookup, formats as
                    ' "".
                    Case Else
                        FormattedText = ""
                End Select
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim LabelText As String = ""
            ' Fallback default "Service Type Category".
            If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", LabelText) Then LabelText = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' As with Archive, a Byte always has a value, so Standard shows the field in
                    ' View mode too, even when the category is 0.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            ' In design mode a fixed Guid is returned without reading the lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no service-type item is resolved.
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim LabelText As String = ""
            ' Hook key "ServiceType_Department", fallback key "Department" with default
            ' "Department".
            If Not UserGetLabelDsc("ServiceType_Department", LabelText) Then LabelText = EnsembleViewModel.GetTextString("Department", "Department")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing department is detected with HasValue and hidden only in View
                        ' mode.
                        If Not ServiceType_Department.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(TermsAndConditionsURL Value)"
            ' The URL is passed through as stored, without validation or formatting.
            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim LabelText As String = ""
            ' Fallback default "Terms And Conditions URL".
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", LabelText) Then LabelText = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing URL hides the field in View mode only.
                        If ServiceType_TermsAndConditionsURL = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(TermsAndConditions Value)"
            ' The full terms text comes straight from the lookup item; the attribute's MaxLength
            ' of 10000 is the largest declared here.
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim LabelText As String = ""
            ' Fallback default "Terms And Conditions".
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", LabelText) Then LabelText = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or missing terms hide the field in View mode only, independent of
                        ' the URL field.
                        If ServiceType_TermsAndConditions = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(FromEmail Value)"
            ' Nothing when no service-type item is resolved.
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim LabelText As String = ""
            ' Fallback default "From Email".
            If Not UserGetLabelDsc("ServiceType_FromEmail", LabelText) Then LabelText = EnsembleViewModel.GetTextString("FromEmail", "From Email")
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing sender address hides the field in View mode only.
                        If ServiceType_FromEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(ReplyEmail Value)"
            ' Read from the same resolved service-type item as FromEmail.
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim LabelText As String = ""
            ' Hook key "ServiceType_ReplyEmail", fallback key "ReplyEmail" with default "Reply
            ' Email".
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", LabelText) Then LabelText = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
            Return LabelText
        End Get
    End Property

#End Region

#End Region

End Class
