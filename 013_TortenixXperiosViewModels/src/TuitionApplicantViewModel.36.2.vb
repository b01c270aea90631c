Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ServiceTypeModel
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "REMISSION PROPERTIES"
    ''' <summary>
    ''' A per-user setting from UserCodeCheckVisibility decides first: True or False is returned as
    ''' it stands. Only NotSet falls through to the default rule. Any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceType")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    ' Default rule: in view mode the remission service type is hidden when it has
                    ' no value. In any other mode it is always shown so it can be filled in.
                    If ViewMode = ViewModeEnum.View Then
                        If Not Remission_ServiceType.HasValue Then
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
    ''' This is a read-only copy of the linked remission record's value. In the designer a fixed
    ''' sample value is returned so layouts render without data.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Remission_RemissionLK?.FromSchoolYear
        End Get
    End Property

    ''' <summary>
    ''' Label lookup order: a user-defined label for this field key first. If there is none, the
    ''' translated string for the column name is used, with the English text as its fallback.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("Remission_FromSchoolYear", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Both branches of the NotSet case show the field. Unlike the text fields below, it stays
    ''' visible in view mode even when the value is zero.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Remission_RemissionLK?.ToSchoolYear
        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("Remission_ToSchoolYear", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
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
    ''' In the designer this returns Nothing, which VB converts to False for a Boolean.
    ''' </summary>
    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return Remission_RemissionLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("Remission_Archive", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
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


#Region "ServiceType Properties"
    ''' <summary>
    ''' This caches the lookup entry whose ID matched ServiceType. Only the
    ''' ServiceType_ServiceTypeLK getter and setter write it.
    ''' </summary>
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    ''' <summary>
    ''' Resolves the service type lookup entry for this applicant. The checks run in a fixed order,
    ''' and the first one that applies decides the result.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' When the owner is exactly a ServiceTypeViewModel, that owner's own entry is
            ' returned. The test uses GetType Is, so a type derived from it does not match. In
            ' that case the cache and ServiceType are ignored.
            If Me.ParentCollection IsNot Nothing AndAlso
               Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
               Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ServiceTypeViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel

            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ServiceTypeLK Is Nothing Then
                Return Nothing

            ElseIf Me.ParentCollection Is Nothing AndAlso Me.ServiceTypeLK Is Nothing Then
                Return Nothing

            ElseIf m_ServiceType_ServiceTypeLK Is Nothing OrElse
               m_ServiceType_ServiceTypeLK.ID <> ServiceType Then

                ' Items inside a collection use the collection's shared lookup list. Standalone
                ' items use their own list.
                If Me.ParentCollection IsNot Nothing Then
                    For Each poItem In ParentCollection.ServiceTypeLK
                        ' The first entry with a matching ID wins. When no entry matches, the
                        ' cached field is left as it was.
                        If poItem.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = poItem
                            Exit For
                        End If
                    Next
                Else
                    For Each poItem In ServiceTypeLK
                        If poItem.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = poItem
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Assigning Nothing clears only the cache and leaves ServiceType as it is. The next
            ' read then looks the entry up again by that ID.
            m_ServiceType_ServiceTypeLK = value
            ' ServiceType and the modified flag change only when an entry with a different ID is
            ' assigned. Reassigning the same entry does not mark the record as modified.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' An attached item reports the change through its parent collection's Modified
                ' flag. A detached item flags itself instead.
                If Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' This is Nothing when no lookup entry resolves.
            Return ServiceType_ServiceTypeLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The service type fields below are read-only copies from the resolved lookup entry. The
    ''' string fields return Nothing when no entry resolves.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If
            Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeDsc", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        ' VB's = treats a Nothing string as equal to "". So in view mode this
                        ' field is hidden both when the description is empty and when no lookup
                        ' entry resolves.
                        If ServiceType_ServiceTypeDsc = "" Then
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

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.ServiceTypeCategory
        End Get
    End Property

    ''' <summary>
    ''' Display text for the category: a user-supplied formatted value first. If there is none, the
    ''' enum display text whose key equals the stored category is used.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim sFormatted = ""
            ' The list is sorted by display text before filtering. If several entries share the
            ' key, the one with the alphabetically first text is returned.
            If UserGetFormattedValue("ServiceType_ServiceTypeCategory", sFormatted) = False Then sFormatted = (From pkvItem In CoreFunctions.GetEnumList(Of ServiceTypeCategoryEnum)() Order By pkvItem.Value Where pkvItem.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeCategory", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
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
    ''' MaxLength here is 4000, much larger than the 100 allowed for the short description.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            End If
            Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        ' As with the short description, an unresolved lookup compares equal to ""
                        ' and hides this field in view mode.
                        If ServiceType_ServiceTypeFullDsc = "" Then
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
    ''' LedgerCode is a non-nullable Guid, unlike Department. Its visibility rule has no empty
    ''' check, so in view mode it is shown whatever value it holds.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_LedgerCode", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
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
    ''' This is nullable so that "no department" can be detected. The visibility rule relies on that
    ''' to hide the field in view mode.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_Department", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("Department", "Department")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        ' There is no value when the service type has no department or when no
                        ' lookup entry resolves.
                        If Not ServiceType_Department.HasValue Then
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
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            End If
            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        ' An unset URL and an unresolved lookup both count as empty here, because
                        ' Nothing = "" is True in VB.
                        If ServiceType_TermsAndConditionsURL = "" Then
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
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditions Value)"
            End If
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditions", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        ' The same empty test applies to the long terms text, whose MaxLength is
                        ' 10000.
                        If ServiceType_TermsAndConditions = "" Then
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
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            End If
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_FromEmail", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        ' The sender address is hidden in view mode when it is empty or missing.
                        ' In edit mode it is always shown.
                        If ServiceType_FromEmail = "" Then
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
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_ReplyEmail", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        ' The reply address follows the same rule as the sender address. Each is
                        ' tested separately, so either one can be hidden on its own.
                        If ServiceType_ReplyEmail = "" Then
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
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            End If
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        ' The phone number is stored as text up to 30 characters. Only emptiness
                        ' is tested, and the format is not checked.
                        If ServiceType_EnquiryTelNo = "" Then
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
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            ' In the designer this returns Nothing, which is False for a Boolean.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' This field has no empty check, so it is shown in view mode whether the flag is True or
    ''' False.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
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
    ''' Being a Byte, the number of days the offers stay open is limited to 0–255.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.DaysOffersOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ServiceType_DaysOffersOpen", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' This is shown in view mode even when the value is zero, because the NotSet case has no empty
    ''' check.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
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

End Class
