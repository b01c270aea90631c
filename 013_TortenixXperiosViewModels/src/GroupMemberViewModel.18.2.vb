' Exposes read-only values from two related records of a group member: the invited audition
' applicant and the booker. Each value comes with a label, a visibility flag and, for money
' amounts, formatted text. Values are read through InviteAuditionApplicant_AuditionApplicantLK and
' Booker_BookerLK with null-conditional access, and design mode returns fixed placeholders
' instead. Labels, visibility and formatting first ask user hooks, then fall back to language
' strings, ViewMode rules or currency formatting. Booker_BookerLK caches its item against the
' Booker key and starts a background load when they differ, so booker values read as Nothing or
' defaults until that load completes.
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

    <Core.VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property InviteAuditionApplicant_AuditionDsc As String
        Get
            ' The ?. makes the result Nothing whenever the applicant lookup item is Nothing.
            ' Design mode returns a bracketed placeholder so layouts have text to render.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(AuditionDsc Value)", InviteAuditionApplicant_AuditionApplicantLK?.AuditionDsc)
        End Get
    End Property

    ''' <summary>
    ''' The user hook gets the first chance to supply the label. When it returns True, whatever
    ''' LabelText holds after the call is returned unchanged. When it returns False, the text comes
    ''' from XperiosLanguage with the key and the default text. Every _Label property in this class
    ''' follows this same order.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_AuditionDsc_Label As String
        Get
            ' Starting from an empty string means a hook that returns True without setting any
            ' text yields an empty label rather than Nothing.
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_AuditionDsc), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_AuditionDsc_Visible As Boolean
        Get
            ' The hook's answer decides the result. No hides the field and Yes shows it in every
            ' view mode, and any value other than the three handled ones also hides it.
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_AuditionDsc))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' NotEmpty hides the field only in View mode, and only when it has no text. VB's
                ' string = treats Nothing as equal to "", so a missing applicant item hides it
                ' here too. In edit and other modes the field always shows.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(InviteAuditionApplicant_AuditionDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property InviteAuditionApplicant_ServiceType As System.Guid
        Get
            ' Design mode returns a fixed Guid placeholder. Otherwise the value comes from the
            ' applicant lookup item through ?.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, System.Guid.Parse("00000000-0000-0000-0000-000000000000"), InviteAuditionApplicant_AuditionApplicantLK?.ServiceType)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ServiceType_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_ServiceType), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ServiceType_Visible As Boolean
        Get
            ' For this Guid field the NotEmpty branch has no emptiness test, so Yes and NotEmpty
            ' behave the same and the field shows in every view mode.
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_ServiceType))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeDsc As String
        Get
            ' Same pattern as the audition description: a bracketed placeholder in design mode,
            ' otherwise the item's value or Nothing.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(ServiceTypeDsc Value)", InviteAuditionApplicant_AuditionApplicantLK?.ServiceTypeDsc)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeDsc_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_ServiceTypeDsc), LabelText)
                ' Uses the same default text, Service Type, as the ServiceType label, so both
                ' fields show the same caption unless the language table or the user hook tells
                ' them apart.
                LabelText = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_ServiceTypeDsc))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' As with the audition description, an empty or Nothing service type description
                ' hides the field in View mode under NotEmpty.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(InviteAuditionApplicant_ServiceTypeDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeCategory As Byte
        Get
            ' Design mode returns 1 as the placeholder category.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, 1, InviteAuditionApplicant_AuditionApplicantLK?.ServiceTypeCategory)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_ServiceTypeCategory), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_ServiceTypeCategory))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' NotEmpty never hides the category, so a category of 0 still shows in View mode.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property InviteAuditionApplicant_AcademicYear As System.Guid
        Get
            ' Design mode returns the same fixed Guid placeholder used for ServiceType.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, System.Guid.Parse("00000000-0000-0000-0000-000000000000"), InviteAuditionApplicant_AuditionApplicantLK?.AcademicYear)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_AcademicYear_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_AcademicYear), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_AcademicYear))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' Like the other non-text fields, NotEmpty leaves the academic year visible in
                ' every view mode.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property InviteAuditionApplicant_FirstName As String
        Get
            ' The applicant's first and last names carry MaxLength 30 on their editor attributes,
            ' shorter than the 100 on the description fields.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(FirstName Value)", InviteAuditionApplicant_AuditionApplicantLK?.FirstName)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_FirstName_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_FirstName), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_FirstName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' In View mode, an applicant with no first name hides this field under NotEmpty,
                ' and so does a missing applicant item.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(InviteAuditionApplicant_FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property InviteAuditionApplicant_LastName As String
        Get
            ' Placeholder in design mode, otherwise the item's last name or Nothing.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(LastName Value)", InviteAuditionApplicant_AuditionApplicantLK?.LastName)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_LastName_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_LastName), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_LastName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' Same NotEmpty rule as the first name: blank or Nothing hides the field in View
                ' mode only.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(InviteAuditionApplicant_LastName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property InviteAuditionApplicant_BlockAllCommunication As Boolean
        Get
            ' Design mode shows False for this Boolean.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, False, InviteAuditionApplicant_AuditionApplicantLK?.BlockAllCommunication)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_BlockAllCommunication_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_BlockAllCommunication), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_BlockAllCommunication))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' NotEmpty does not treat False as empty, so the Boolean shows in every view mode
                ' whether it is True or False.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("", "TransValue")>
    Public ReadOnly Property InviteAuditionApplicant_TransValue As Decimal
        Get
            ' Design mode returns 1, so the formatted text has a non-zero amount to show.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, 1, InviteAuditionApplicant_AuditionApplicantLK?.TransValue)
        End Get
    End Property

    ''' <summary>
    ''' A user hook may supply the text. Otherwise {0:c} formats the amount as currency in the
    ''' current culture, so 1234.5 under en-US becomes $1,234.50 and the design placeholder 1
    ''' becomes $1.00.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_TransValue_Formatted As String
        Get
            Dim ValueText As String = ""
            If Not UserGetFormattedValue(NameOf(InviteAuditionApplicant_TransValue), ValueText)
                ValueText = String.Format("{0:c}", InviteAuditionApplicant_TransValue)
            End If

            Return ValueText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_TransValue_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_TransValue), LabelText)
                ' Only the label goes through the language lookup. The formatted value above is
                ' built independently of it.
                LabelText = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_TransValue))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' For amounts, empty means zero. In View mode a TransValue of 0 hides the field,
                ' while any non-zero value, negative ones included, shows it.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(InviteAuditionApplicant_TransValue = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("", "PaidValue")>
    Public ReadOnly Property InviteAuditionApplicant_PaidValue As Decimal
        Get
            ' Unlike TransValue, this coalesces a missing applicant item to 0D. PaidValue
            ' therefore reads as 0 when no item is held, formats as a zero currency amount and,
            ' under NotEmpty in View mode, hides the field.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, 1, If(InviteAuditionApplicant_AuditionApplicantLK?.PaidValue, 0D))
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_PaidValue_Formatted As String
        Get
            Dim ValueText As String = ""
            If Not UserGetFormattedValue(NameOf(InviteAuditionApplicant_PaidValue), ValueText)
                ' Same currency fallback as TransValue, for example 250 under en-US becomes
                ' $250.00.
                ValueText = String.Format("{0:c}", InviteAuditionApplicant_PaidValue)
            End If

            Return ValueText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_PaidValue_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(InviteAuditionApplicant_PaidValue), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InviteAuditionApplicant_PaidValue))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A missing applicant item and a real payment of 0 cannot be told
                            ' apart here, because both read as 0 and both hide the field.
                            Return If(InviteAuditionApplicant_PaidValue = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Loads Booker_BookerLK through the member's booker lookup. The getter below starts this on a
    ''' background task whenever the held item is missing or does not match Booker.
    ''' </summary>
    Public Async Function EnsureBooker_BookerLKLoadedAsync() As Task
        ' The key is checked again inside the task because Booker may have been cleared between
        ' the getter starting this and the task running. With no key nothing is awaited and the
        ' task completes at once.
        If Booker.HasValue Then Await Booker_LookupAsync()
    End Function

    ''' <summary>
    ''' Keeps m_Booker_BookerLK in step with the Booker key in both directions. The getter drops an
    ''' item whose ID differs from the key and starts a load. The setter writes the assigned item's
    ''' ID back into the key.
    ''' </summary>
    Public Property Booker_BookerLK As LKBookerViewModel
        Get
            ' 
            ' the foreign key guid has been changed, so if the lookup item, if loaded is different, unload it
            ' and relaod it with the new PK
            ' 
            If (Booker.HasValue) Then
                ' A held item is reused only when its ID equals the key. For example, with key A
                ' and held item A the item returns at once. After the key changes to B, item A is
                ' dropped, a load is started, and this read falls through to return the field,
                ' normally Nothing.
                If (Not m_Booker_BookerLK Is Nothing) Then
                    If (m_Booker_BookerLK.ID <> Booker.Value) Then
                        m_Booker_BookerLK = Nothing
                    Else
                        Return m_Booker_BookerLK
                    End If
                End If

                ' The load is started on another task and not awaited, so this read never blocks.
                ' The getter falls through and returns whatever the field holds now. That is
                ' Nothing until the item for the current key has been loaded.
                Task.Run(AddressOf EnsureBooker_BookerLKLoadedAsync)
            Else
                ' With no key, any held item is dropped and no load is started, so a booker from
                ' an earlier key never outlives clearing Booker.
                m_Booker_BookerLK = Nothing
            End If

            ' Returns the held item, or Nothing when no key is set or no item for the current key
            ' has been stored yet. Each read in the second case makes its own Task.Run call.
            Return m_Booker_BookerLK
        End Get
        Set(value As LKBookerViewModel)
            ' The value is stored before any check. Assigning Nothing clears the held item but
            ' leaves Booker unchanged, so the next getter read with the key still set starts a
            ' reload for it.
            m_Booker_BookerLK = value
            If (Not m_Booker_BookerLK Is Nothing) Then
                ' When Booker is Nothing, Booker <> ID yields Nothing, which If treats as False,
                ' so the Not Booker.HasValue clause catches the no-key case. Assigning an item
                ' whose ID already equals Booker updates nothing and marks nothing modified.
                If (Booker <> m_Booker_BookerLK.ID) OrElse (Not Booker.HasValue) Then
                    ' 
                    ' update the foreign key guid
                    ' 
                    Booker = m_Booker_BookerLK.ID

                    ' 
                    ' check if the viewmodel is attached or not
                    ' 
                    If (Me.Attached) Then
                        ' An attached view model records the change on its parent collection's
                        ' Modified flag, while a detached one sets its own Modified flag.
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Booker_DisplayName As String
        Get
            ' Every Booker_ value reads through the Booker_BookerLK getter, so reading one can
            ' start the background load. Until that load completes, DisplayName and the other
            ' booker text values are Nothing.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(DisplayName)", Booker_BookerLK?.DisplayName)
        End Get
    End Property

    <Core.VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(ContactName Value)", Booker_BookerLK?.ContactName)
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(Booker_ContactName), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_ContactName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' In View mode a blank contact name hides the field, including while no booker
                ' item is held yet.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(Booker_ContactName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            ' Coalesces to False when no booker item is held, so an unloaded booker reads as not
            ' individual.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, False, If(Booker_BookerLK?.Individual, False))
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(Booker_Individual), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_Individual))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' NotEmpty never hides this Boolean, in any view mode.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            ' Coalesces to 0 when no booker item is held. Under NotEmpty in View mode that 0 hides
            ' the field, just as a real category of 0 would.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, 1, If(Booker_BookerLK?.ContactCategory, 0))
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(Booker_ContactCategory), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_ContactCategory))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(Booker_ContactCategory = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            ' Placeholder in design mode, otherwise the booker's title or Nothing while no item is
            ' held.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(Title Value)", Booker_BookerLK?.Title)
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(Booker_Title), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_Title))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' A blank or Nothing title hides the field in View mode under NotEmpty.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(Booker_Title = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(FirstName Value)", Booker_BookerLK?.FirstName)
        End Get
    End Property

    ''' <summary>
    ''' The booker names use the same language keys and default texts as the applicant names, so
    ''' both get identical default labels. The user hook can still tell them apart, because it
    ''' receives the distinct property name.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(Booker_FirstName), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_FirstName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' Same NotEmpty rule as the applicant's first name, applied to the booker item.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(Booker_FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(LastName Value)", Booker_BookerLK?.LastName)
        End Get
    End Property

    ''' <summary>
    ''' Shares the LastName language key with the applicant's last name label.
    ''' </summary>
    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc(NameOf(Booker_LastName), LabelText)
                LabelText = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_LastName))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return true
                ' In View mode a blank booker last name, or no loaded booker item, hides the
                ' field.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return If(Booker_LastName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            ' Read through Booker_BookerLK like the other booker values, so it is Nothing until
            ' the item for the current key is held, and it shows a placeholder in design mode.
            Return If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode, "(AddressLine1 Value)", Booker_BookerLK?.AddressLine1)
        End Get
    End Property

End Class
