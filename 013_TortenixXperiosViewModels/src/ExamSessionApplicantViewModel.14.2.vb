Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models
Imports Zendevio.Models

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Current Debtor"

    ''' <summary>
    ''' Whether the debtor town is shown for the current user and view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            ' A user-level visibility setting decides first. Conditional hides an empty town in
            ' edit mode and shows it in every other mode.
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB string equality treats Nothing as equal to "". A missing debtor
                        ' record therefore hides the field in the same way as a blank town.
                        If Me.Debtor_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any setting not handled above hides the field.
            Return False
        End Get
    End Property



    <Core.VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County() As String
        Get
            ' In design mode the field gets placeholder text so it can render without a loaded
            ' debtor.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Me.Debtor_DebtorLK?.County
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim label As String = ""
            ' A user-defined label takes precedence over the language string.
            If Me.UserGetLabelDsc("Debtor_County", label) = False Then Return XperiosLanguage.GetLanguageString("County", "County")
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.Debtor_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <Core.VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Me.Debtor_DebtorLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("Debtor_PostCode", label) = False Then Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.Debtor_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <Core.VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Me.Debtor_DebtorLK?.Email
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("Debtor_Email", label) = False Then Return XperiosLanguage.GetLanguageString("Email", "Email")
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.Debtor_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <Core.VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            Return Me.Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property
    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("Debtor_FinanceEmail", label) = False Then Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.Debtor_FinanceEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Me.Debtor_DebtorLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("Debtor_Mobile1", label) = False Then Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.Debtor_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <Core.VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Me.Debtor_DebtorLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("Debtor_LandLine1", label) = False Then Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.Debtor_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID() As Guid?
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("Debtor_ZendevioContactID", label) = False Then Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' For the nullable ID, empty means no value at all.
                        If Me.Debtor_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#Region "Communications"
    <Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication() As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return Me.Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("Debtor_BlockAllCommunication", label) = False Then Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' A flag has no empty state, so Conditional shows it in every mode.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

    <Core.VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive() As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return Me.Debtor_DebtorLK?.Archive
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("Debtor_Archive", label) = False Then Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' As with the communication flag, Conditional shows Archive in every mode
                    ' because a Boolean is never empty.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Discount Code"

    ''' <summary>
    ''' Resolves the discount code record for DiscountCodeID and caches the match in
    ''' m_DiscountCodeID_DiscountCodeLK. Returns Nothing when DiscountCodeID is Nothing or when no
    ''' lookup list is available.
    ''' </summary>
    Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
        Get
            If Not DiscountCodeID Is Nothing Then
                ' When this applicant sits in a collection owned by a DiscountCodeViewModel, that
                ' parent's code is returned without comparing IDs. The type test is exact, so a
                ' subclass of DiscountCodeViewModel does not take this path.
                If Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso (CObj(Me.ParentCollection.ParentUpdateableViewModel)).GetType Is GetType(DiscountCodeViewModel) Then Return CType(Me.ParentCollection.ParentUpdateableViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
                ' This runs before the cache check, so a missing lookup list returns Nothing even
                ' when a cached record is held.
                If Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.DiscountCodeLK Is Nothing Then Return Nothing
                If Me.ParentCollection Is Nothing AndAlso Me.DiscountCodeLK Is Nothing Then Return Nothing
                If Not m_DiscountCodeID_DiscountCodeLK Is Nothing Then
                    ' Drops a record cached for an earlier DiscountCodeID, so a stale code is not
                    ' returned after the ID changes.
                    If m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
                        m_DiscountCodeID_DiscountCodeLK = Nothing
                    End If
                End If
                ' The parent collection's list takes precedence. This instance's own
                ' DiscountCodeLK is used only when there is no parent collection. The search is
                ' linear and stops at the first matching ID, so duplicate IDs resolve to the
                ' earliest entry.
                If Not Me.ParentCollection Is Nothing Then
                    For Each val As LKDiscountCodeViewModel In Me.ParentCollection.DiscountCodeLK
                        If val.ID = Me.DiscountCodeID Then
                            m_DiscountCodeID_DiscountCodeLK = val
                            Exit For
                        End If
                    Next
                Else
                    For Each val As LKDiscountCodeViewModel In Me.DiscountCodeLK
                        If val.ID = Me.DiscountCodeID Then
                            m_DiscountCodeID_DiscountCodeLK = val
                            Exit For
                        End If
                    Next
                End If
                ' If nothing in the list matches, a cached record whose ID still equals
                ' DiscountCodeID is returned. Otherwise the result is Nothing.
                Return m_DiscountCodeID_DiscountCodeLK
            End If
            Return Nothing
        End Get
        Set(value As LKDiscountCodeViewModel)
            ' The cache is replaced before any check. Assigning Nothing therefore clears it but
            ' leaves DiscountCodeID unchanged and sets no modified flag.
            m_DiscountCodeID_DiscountCodeLK = value
            If Not m_DiscountCodeID_DiscountCodeLK Is Nothing Then
                ' Comparing against a Nothing DiscountCodeID yields Nothing rather than True, and
                ' If treats that as False. The next line forces True so that a first assignment is
                ' still recorded.
                Dim set_Modified As Boolean? = (Me.DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID)
                If Me.DiscountCodeID Is Nothing Then set_Modified = True
                ' Assigning the code already held changes nothing and marks nothing as modified.
                If set_Modified Then
                    Me.DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
                    ' An attached applicant reports the change through its parent collection,
                    ' while a detached one flags itself.
                    If Me.Attached Then Me.ParentCollection.Modified = True Else Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the resolved discount code; Nothing when no code resolves.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DisplayName As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Reads through the lookup on every access, so it follows changes to DiscountCodeID
            ' without a separate refresh.
            Return Me.DiscountCodeID_DiscountCodeLK?.DisplayName
        End Get
    End Property

    <Core.VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DiscountCode Value)"
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCode
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCode", label) = False Then Return XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            Return label
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The discount code fields read through the resolved lookup. Under
                        ' Conditional in edit mode they are hidden whenever no code resolves, not
                        ' only when the stored text is blank.
                        If Me.DiscountCodeID_DiscountCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DiscountCodeDsc Value)"
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", label) = False Then Return XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            Return label
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.DiscountCodeID_DiscountCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "P"
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeType
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
        Get
            Dim res As String = ""
            ' A user-defined format takes precedence over the built-in type names.
            If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeType", res) = False Then
                If Me.DiscountCodeID_DiscountCodeType Is Nothing Then Return "" Else
                ' Only "P" and "V" have display text. Any other code, including a lowercase one,
                ' is shown as blank.
                Select Case Me.DiscountCodeID_DiscountCodeType
                    Case "P"
                        Return "Percentage"
                    Case "V"
                        Return "Value"
                    Case Else
                        Return ""
                End Select
            Else
                Return res
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeType", label) = False Then Return XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            Return label
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.DiscountCodeID_DiscountCodeType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
        Get
            ' These settings govern the individual type options. Only an explicit Hidden removes
            ' an option; Conditional and any other setting keep it shown.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property

    <Core.VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue() As Single
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Single.Parse("1")
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeValue
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
        Get
            Dim res As String = ""
            ' Without a user-defined format the value is rendered in the current culture, so 12.5
            ' appears as "12.5" or "12,5".
            If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", res) = False _
            Then Return $"{Me.DiscountCodeID_DiscountCodeValue}" Else Return res
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", label) = False Then Return XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            Return label
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing for a Single is 0. In edit mode a discount value of 0 is
                        ' therefore hidden just like a missing one, while 12.5 is shown.
                        If Me.DiscountCodeID_DiscountCodeValue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses() As Integer
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Integer.Parse("1")
            Return Me.DiscountCodeID_DiscountCodeLK?.NoOfUses
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_NoOfUses", label) = False Then Return XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
            Return label
        End Get
    End Property

#End Region

    End Class
