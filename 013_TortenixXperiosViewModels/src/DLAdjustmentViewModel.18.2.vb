Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

''' <summary>
''' A read-only view of the service type linked to a ledger adjustment. Each service type column
''' has a value property, a label, and a visibility rule, and some columns also have a formatted
''' text. Every value comes from ServiceType_ServiceTypeLK, so each one follows how that lookup
''' is resolved.
''' </summary>
Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

    Public Overloads Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' This is an exact type match, so a subclass of ServiceTypeViewModel as the parent
            ' falls through to the lookup-list search below. When the match holds, the
            ' parent's own lookup view model is returned directly, and the ServiceType ID and
            ' the cache are not consulted.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ServiceTypeViewModel) Then
                Return CType(Me.ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ServiceTypeLK Is Nothing Then
                ' An item in a collection that has no lookup list has no service type to show,
                ' whatever its own list holds.
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.ServiceTypeLK Is Nothing Then
                ' A standalone item with no lookup list of its own likewise resolves to
                ' Nothing.
                Return Nothing
            Else
                ' The lookup list is searched only when nothing is cached or the cached item's
                ' ID no longer equals ServiceType. Repeated reads with an unchanged ID return
                ' the cached item without scanning again.
                If Me.m_ServiceType_ServiceTypeLK Is Nothing OrElse Me.m_ServiceType_ServiceTypeLK.ID <> Me.ServiceType Then
                    If Me.ParentCollection IsNot Nothing Then
                        ' An item in a collection resolves against the collection's shared
                        ' lookup list rather than its own. The first item whose ID matches
                        ' wins, so duplicate IDs in the list resolve to the earlier one.
                        For Each xParentItm As LKServiceTypeViewModel In Me.ParentCollection.ServiceTypeLK
                            If xParentItm.ID = Me.ServiceType Then
                                Me.m_ServiceType_ServiceTypeLK = xParentItm
                                Exit For
                            End If
                        Next xParentItm
                    Else
                        For Each xItm As LKServiceTypeViewModel In Me.ServiceTypeLK
                            If xItm.ID = Me.ServiceType Then
                                Me.m_ServiceType_ServiceTypeLK = xItm
                                Exit For
                            End If
                        Next xItm
                    End If
                End If
                ' This can be Nothing when no lookup item has the current ID and nothing was
                ' cached before, so every dependent property reads it with ?. to tolerate
                ' that.
                Return Me.m_ServiceType_ServiceTypeLK
            End If
        End Get
        Set(value As LKServiceTypeViewModel)
            ' The new value is stored before the comparison, so assigning Nothing clears the
            ' cache but leaves ServiceType unchanged and raises no modified flag.
            Me.m_ServiceType_ServiceTypeLK = value
            ' The modified flag is raised only when the ID actually changes, so re-assigning
            ' the same item does not mark the record dirty.
            If Me.m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso Me.ServiceType <> Me.m_ServiceType_ServiceTypeLK.ID Then
                Me.ServiceType = Me.m_ServiceType_ServiceTypeLK.ID
                ' An attached item reports its change through the parent collection's Modified
                ' flag instead of its own.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceType_DisplayName() As String
        Get
            ' The designer has no data context, so each value property returns a fixed
            ' placeholder in design mode and never touches the lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            ' This is Nothing when no service type resolves.
            Return Me.ServiceType_ServiceTypeLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public Overloads ReadOnly Property ServiceType_ServiceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label() As String
        Get
            Dim xRet As String = ""
            ' A user-code label overrides the translated one. The override is keyed by the
            ' full property name, while the language lookup uses the bare column name.
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeDsc", xRet) = False Then
                ' The key is the column name, and the second argument is the text used when
                ' the key has no translation.
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            ' A user-code rule of Hidden or Visible always wins. Automatic hides a field only
            ' in read-only mode and only when it has nothing to show, and edit modes always
            ' show it. Any other result hides the field.
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In VB, comparing Nothing with "" gives True, so a missing service
                        ' type and an empty text both hide the field in read-only mode.
                        If Me.ServiceType_ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' A visibility result that is not one of the three handled values hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public Overloads ReadOnly Property ServiceType_ServiceTypeCategory() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' This is a fixed placeholder so the designer can render the category.
                Return 1
            End If
            ' When no service type resolves, ?. yields Nothing, and VB converts Nothing to a
            ' Byte of 0. A missing service type therefore reads as category 0, not as an
            ' error.
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim xRet As String = ""
            ' A user-code formatter takes precedence over the enum text lookup below.
            If Me.UserGetFormattedValue("ServiceType_ServiceTypeCategory", xRet) = False Then
                Dim xList As List(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)) = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
                ' The user hook runs first. When the category byte matches no enum member,
                ' FirstOrDefault returns a default pair whose Value is Nothing, so this
                ' property returns Nothing. The Order By has no effect on which pair is
                ' picked, because at most one key matches.
                xRet = (From x In xList
                        Order By x.Value
                        Where x.Key = Me.ServiceType_ServiceTypeCategory).FirstOrDefault.Value
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeCategory", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Both branches return True, so under Automatic the category is always
                    ' shown. A byte has no empty state to test, and 0 is still displayed.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=4000)>
    Public Overloads ReadOnly Property ServiceType_ServiceTypeFullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The full description is hidden in read-only mode when it is empty or
                        ' no service type resolves.
                        If Me.ServiceType_ServiceTypeFullDsc = "" Then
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

    <VSEditor("tblServiceType", "LedgerCode")>
    Public Overloads ReadOnly Property ServiceType_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' This is a fixed design-mode placeholder and is never used at run time.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With no resolved service type, ?. yields Nothing, which VB converts to the
            ' default Guid, so the ledger code never reads as absent.
            Return Me.ServiceType_ServiceTypeLK?.LedgerCode
        End Get
    End Property
    Public ReadOnly Property ServiceType_LedgerCode_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_LedgerCode", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Both branches return True, so the ledger code is shown under
                        ' Automatic even when it holds the default value.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "Department")>
    Public Overloads ReadOnly Property ServiceType_Department() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Department is nullable, so a missing service type or an unset department stays
            ' Nothing here. The read-only visibility check depends on that.
            Return Me.ServiceType_ServiceTypeLK?.Department
        End Get
    End Property
    Public ReadOnly Property ServiceType_Department_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_Department", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' This hides the department in read-only mode both when the service
                        ' type has no department and when no service type resolves.
                        If Me.ServiceType_Department Is Nothing Then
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

    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public Overloads ReadOnly Property ServiceType_TermsAndConditionsURL() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_TermsAndConditionsURL", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The terms URL is hidden in read-only mode when it is empty or
                        ' missing.
                        If Me.ServiceType_TermsAndConditionsURL = "" Then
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

    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public Overloads ReadOnly Property ServiceType_TermsAndConditions() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditions Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditions_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_TermsAndConditions", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The terms text follows the same empty-or-missing rule in read-only
                        ' mode.
                        If Me.ServiceType_TermsAndConditions = "" Then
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

    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public Overloads ReadOnly Property ServiceType_FromEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_FromEmail_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_FromEmail", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The sender address is hidden in read-only mode when it is blank or
                        ' missing.
                        If Me.ServiceType_FromEmail = "" Then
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

    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public Overloads ReadOnly Property ServiceType_ReplyEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_ReplyEmail_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_ReplyEmail", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The reply address is hidden in read-only mode when it is blank or
                        ' missing.
                        If Me.ServiceType_ReplyEmail = "" Then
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

    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public Overloads ReadOnly Property ServiceType_EnquiryTelNo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_EnquiryTelNo", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The enquiry number is hidden in read-only mode when it is blank or
                        ' missing.
                        If Me.ServiceType_EnquiryTelNo = "" Then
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

    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public Overloads ReadOnly Property ServiceType_OfferDiscountCodes() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' With no resolved service type this reads False, the same as a service type that
            ' does not offer discount codes.
            Return Me.ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_OfferDiscountCodes", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Both branches return True, because a Boolean has no empty state. The
                        ' field is hidden only by a user-code rule.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public Overloads ReadOnly Property ServiceType_DaysOffersOpen() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' With no resolved service type this reads 0, which cannot be told apart from a
            ' stored value of 0.
            Return Me.ServiceType_ServiceTypeLK?.DaysOffersOpen
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_DaysOffersOpen", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Under Automatic this is always shown, including a value of 0.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public Overloads ReadOnly Property ServiceType_OfferOpenPeriodText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferOpenPeriodText Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_OfferOpenPeriodText", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The offer period text is hidden in read-only mode when it is blank
                        ' or missing.
                        If Me.ServiceType_OfferOpenPeriodText = "" Then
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

    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public Overloads ReadOnly Property ServiceType_OfferNotificationFrequency() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' This reads 0 when no service type resolves.
            Return Me.ServiceType_ServiceTypeLK?.OfferNotificationFrequency
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_OfferNotificationFrequency", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The frequency is a byte, so under Automatic it is always shown.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public Overloads ReadOnly Property ServiceType_DaysInvitesOpen() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' This reads 0 when no service type resolves.
            Return Me.ServiceType_ServiceTypeLK?.DaysInvitesOpen
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label() As String
        Get
            Dim xRet As String = ""
            If Me.UserGetLabelDsc("ServiceType_DaysInvitesOpen", xRet) = False Then
                xRet = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return xRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Under Automatic this is always shown, whatever its value.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
