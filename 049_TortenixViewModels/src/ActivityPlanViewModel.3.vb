' Exposes, on one activity plan item, the lookup lists it is edited against and a read-only view
' of the service type record it points to. List properties read from ParentCollection while the
' item sits in a collection, and fall back to the item's own fields when ParentCollection is
' Nothing. Every ServiceType_* value goes through ServiceType_ServiceTypeLK, which caches the
' matched lookup entry and searches again only when the ServiceType key no longer matches the
' cache. Each projected column has a _Label, which user code can override before localized text is
' used, and a _Visible, which user code can force before a default rule applies.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core
Imports Tortenix.Models


Partial Public Class ActivityPlanViewModel
  Inherits ListModifyItemBaseViewModel


#Region "lookups"

  ''' <summary>
  ''' Reads follow the parent collection whenever there is one, but writes always land in
  ''' m_TeacherLK. A list assigned to an item inside a collection is therefore ignored by reads
  ''' until ParentCollection becomes Nothing.
  ''' </summary>
  Public Property TeacherLK As List(Of LKTeacherViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.TeacherLK
      Else
        Return m_TeacherLK
      End If
    End Get
    Set(value As List(Of LKTeacherViewModel))
      m_TeacherLK = value
    End Set
  End Property

  ''' <summary>
  ''' Attached items share the parent's filtered list. A detached item filters its own TeacherLK
  ''' to its teachers that are not archived on every read, so TeacherLK must be set before this is read.
  ''' </summary>
  Public ReadOnly Property AvailableTeacherLK() As List(Of LKTeacherViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.AvailableTeacherLK
      Else
        ' Each read runs the query again and builds a new List, so adding to or removing from the
        ' returned list never changes TeacherLK itself.
        Return (From x In TeacherLK Where Not x.Archive).ToList()
      End If
    End Get
  End Property

  ''' <summary>
  ''' Prefers the set that GetAvailableLK returns for this lookup type. Only when that is Nothing
  ''' does it filter ActivityRateLK to entries whose Archive is False. It returns Nothing when
  ''' neither source exists, so callers must handle a null list rather than an empty one.
  ''' </summary>
  Public ReadOnly Property AvailableActivityRateLK() As List(Of LKActivityRateViewModel)
    Get
      Dim LK As IEnumerable(Of LKActivityRateViewModel) = GetAvailableLK(Of LKActivityRateViewModel)()
      If LK IsNot Nothing Then
        ' Materialises the enumerable, so each read returns a separate list.
        Return LK.ToList
      End If
      If ActivityRateLK IsNot Nothing Then
        Return (From x In ActivityRateLK Where x.Archive = False).ToList
      End If
      ' Reached only when both sources are Nothing; an ActivityRateLK whose entries are all
      ' archived gives an empty list instead.
      Return Nothing
    End Get
  End Property

#End Region

#Region "ServiceType"

  ' Lookup
  Public Property ServiceType_ServiceTypeLK() As LKServiceTypeViewModel
    Get
      ' With no ServiceType key there is nothing to resolve, so the getter skips the parent
      ' shortcut and the cache and returns Nothing at the end.
      If ServiceType IsNot Nothing Then
        ' try one line method first
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ServiceTypeViewModel) Then
          ' The test compares exact types with GetType Is, so only a ServiceTypeViewModel parent
          ' takes this shortcut, not a subclass. Its lookup entry is returned without comparing
          ' its ID to ServiceType and without filling the cache.
          Return CType(ParentCollection.ParentRecordCardViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then
          Return Nothing
        End If
        ' find FK look up
        If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
          ' Clearing the cache first means a key that is missing from the list resolves to Nothing
          ' instead of leaving the previous entry in place.
          m_ServiceType_ServiceTypeLK = Nothing
          If ParentCollection IsNot Nothing Then
            ' A linear scan that stops at the first matching ID, so if the lookup holds duplicate
            ' IDs the earliest entry wins. Cost grows with the list size, but only on a cache
            ' miss.
            For Each LK As LKServiceTypeViewModel In ParentCollection.ServiceTypeLK
              If LK.ID = ServiceType Then
                m_ServiceType_ServiceTypeLK = LK
                Exit For
              End If
            Next
          Else
            ' A detached item searches its own ServiceTypeLK with the same first-match rule.
            For Each LK As LKServiceTypeViewModel In ServiceTypeLK
              If LK.ID = ServiceType Then
                m_ServiceType_ServiceTypeLK = LK
                Exit For
              End If
            Next
          End If
        End If
        ' After a failed search this is Nothing, and the next read searches again because the
        ' cache is empty.
        Return m_ServiceType_ServiceTypeLK
      End If
      Return Nothing
    End Get

    Set(ByVal value As LKServiceTypeViewModel)
      ' The assigned entry becomes the cache directly. Because ServiceType is then set to its ID,
      ' the next read finds a matching cache and skips the scan.
      m_ServiceType_ServiceTypeLK = value
      ' The Is Nothing test handles an empty key on its own, because with a nullable key <>
      ' against Nothing does not evaluate to True. An entry whose ID already equals ServiceType
      ' changes nothing and marks nothing as modified.
      If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso
        (ServiceType <> m_ServiceType_ServiceTypeLK.ID OrElse ServiceType Is Nothing) Then
        ServiceType = m_ServiceType_ServiceTypeLK.ID
        ' An attached item flags its parent collection rather than itself, so for rows in a
        ' collection, changes are tracked at collection level.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set

  End Property

  ' LK Display Name Property
  Public ReadOnly Property ServiceType_DisplayName() As String
    Get
      ' In design mode every ServiceType_* getter returns a fixed value before any lookup is
      ' touched, so these properties can be read with no lists loaded.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      ' The resolved entry is held in a local so the lookup resolution runs once per read rather
      ' than once for the null check and again for the value.
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.DisplayName
    End Get
  End Property

  ' LK Properties
#Region "LK Properties ServiceType_ServiceTypeDsc"
  ''' <summary>
  ''' The VSEditor attribute names the ServiceTypeDsc column of tblServiceType and a maximum length
  ''' of 100. Here the value is read-only and copied from the resolved lookup entry.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeDsc", maxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeDsc() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ServiceTypeDsc Value)"
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.ServiceTypeDsc
    End Get
  End Property
  ''' <summary>
  ''' UserGetLabelDsc fills l and returns True when user code supplies a label for this property
  ''' name. Otherwise GetTextString is asked for the bare column key, with "Service Type" passed as
  ''' the default text.
  ''' </summary>
  Public ReadOnly Property ServiceType_ServiceTypeDsc_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", l) Then
        l = GetTextString("ServiceTypeDsc", "Service Type")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible() As Boolean
    Get
      ' UserCodeCheckVisibility lets user code force the field hidden, force it shown, or defer to
      ' the default rule. Any other enum value reaches the final Return False.
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' In VB, string = treats Nothing as equal to "". The field is therefore hidden in the
            ' default view both when no service type resolves and when its description is blank.
            If ServiceType_ServiceTypeDsc = "" Then
              Return False
            End If
            Return True
          End If
          ' Outside the default view, the field is shown whatever its value.
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_ServiceTypeCategory"
  ''' <summary>
  ''' Category is a Byte, so an unresolved service type reads as 0, which none of the cases in the
  ''' formatted property match.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public ReadOnly Property ServiceType_ServiceTypeCategory() As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return 0
      End If
      Return LK.ServiceTypeCategory
    End Get
  End Property
  Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted() As String
    Get
      Dim l As String = ""
      ' User code can supply the display text first. Otherwise the category code is mapped to a
      ' fixed name: a category of 7 becomes "Exams Sessions", and 0 from an unresolved lookup
      ' becomes an empty string.
      If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", l) Then
        Select Case ServiceType_ServiceTypeCategory
          Case 1
            l = "Centre Direct Tuition"
          ' Case order does not matter here because each case is a distinct constant; 10 listed
          ' before 2 still matches only 10.
          Case 10
            l = "Indirect Tuition"
          Case 2
            l = "Event"
          Case 3
            l = "School Direct Tuition"
          Case 4
            l = "Group Membership"
          Case 5
            l = "Audition"
          Case 6
            l = "Hire"
          Case 7
            l = "Exams Sessions"
          Case 8
            l = "Pupil 1 to 1 Tuition"
          Case 9
            l = "Study"
          Case Else
            l = ""
        End Select
      End If
      Return l
    End Get
  End Property
  ''' <summary>
  ''' Same override-then-localize pattern as the description label, keyed on ServiceTypeCategory
  ''' with "Service Type Category" as the default.
  ''' </summary>
  Public ReadOnly Property ServiceType_ServiceTypeCategory_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", l) Then
        l = GetTextString("ServiceTypeCategory", "Service Type Category")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible() As Boolean
    Get
      ' Unlike the text fields, the category has no emptiness test, so under the default rule it
      ' is shown in every view mode, even when it reads 0.
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_Department"
  ''' <summary>
  ''' Returns Nothing both when no service type resolves and when the entry has no department; a
  ''' caller of this property cannot tell those two cases apart.
  ''' </summary>
  <VSEditor("tblServiceType", "Department")>
  Public ReadOnly Property ServiceType_Department() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.Department
    End Get
  End Property
  Public ReadOnly Property ServiceType_Department_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_Department", l) Then
        l = GetTextString("Department", "Department")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_Department_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_Department")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' For this nullable Guid, Is Nothing is the emptiness test, playing the role that the
            ' "" comparison plays for text fields.
            If ServiceType_Department Is Nothing Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_TermsAndConditionsURL"
  ''' <summary>
  ''' Attribute limits this column to 255 characters; the getter returns the entry's text unchanged.
  ''' </summary>
  <VSEditor("tblServiceType", "TermsAndConditionsURL", maxLength:=255)>
  Public ReadOnly Property ServiceType_TermsAndConditionsURL() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TermsAndConditionsURL Value)"
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.TermsAndConditionsURL
    End Get
  End Property
  Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", l) Then
        ' The label key drops the ServiceType_ prefix, so the same text entry can serve any view
        ' that shows this column.
        l = GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' As with the description, a Nothing value from an unresolved lookup also hides the
            ' field in the default view.
            If ServiceType_TermsAndConditionsURL = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_TermsAndConditions"
  ''' <summary>
  ''' The longest text column here, declared with a maximum of 10000 characters.
  ''' </summary>
  <VSEditor("tblServiceType", "TermsAndConditions", maxLength:=10000)>
  Public ReadOnly Property ServiceType_TermsAndConditions() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TermsAndConditions Value)"
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.TermsAndConditions
    End Get
  End Property
  Public ReadOnly Property ServiceType_TermsAndConditions_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_TermsAndConditions", l) Then
        l = GetTextString("TermsAndConditions", "Terms And Conditions")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_TermsAndConditions_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' Hidden in the default view when there are no terms, so an empty block is not
            ' rendered.
            If ServiceType_TermsAndConditions = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_FromEmail"
  ''' <summary>
  ''' Declared with a maximum of 128 characters in tblServiceType; read-only on this item.
  ''' </summary>
  <VSEditor("tblServiceType", "FromEmail", maxLength:=128)>
  Public ReadOnly Property ServiceType_FromEmail() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FromEmail Value)"
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.FromEmail
    End Get
  End Property
  Public ReadOnly Property ServiceType_FromEmail_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_FromEmail", l) Then
        l = GetTextString("FromEmail", "From Email")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_FromEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' Blank or unresolved sender addresses are hidden in the default view and shown in
            ' other modes.
            If ServiceType_FromEmail = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_ReplyEmail"
  ''' <summary>
  ''' Read-only; it follows whichever entry ServiceType_ServiceTypeLK resolves.
  ''' </summary>
  <VSEditor("tblServiceType", "ReplyEmail", maxLength:=128)>
  Public ReadOnly Property ServiceType_ReplyEmail() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ReplyEmail Value)"
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.ReplyEmail
    End Get
  End Property
  Public ReadOnly Property ServiceType_ReplyEmail_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_ReplyEmail", l) Then
        l = GetTextString("ReplyEmail", "Reply Email")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_ReplyEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' The same emptiness rule as FromEmail applies.
            If ServiceType_ReplyEmail = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_EnquiryTelNo"
  ''' <summary>
  ''' Declared with a maximum of 30 characters.
  ''' </summary>
  <VSEditor("tblServiceType", "EnquiryTelNo", maxLength:=30)>
  Public ReadOnly Property ServiceType_EnquiryTelNo() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EnquiryTelNo Value)"
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.EnquiryTelNo
    End Get
  End Property
  Public ReadOnly Property ServiceType_EnquiryTelNo_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", l) Then
        l = GetTextString("EnquiryTelNo", "Enquiry Tel No")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_EnquiryTelNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' Hidden in the default view when blank or when no service type resolves.
            If ServiceType_EnquiryTelNo = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_OfferDiscountCodes"
  ''' <summary>
  ''' Boolean lookup values read as False when no service type resolves, so an unresolved row looks
  ''' the same as one whose flag is off.
  ''' </summary>
  <VSEditor("tblServiceType", "OfferDiscountCodes")>
  Public ReadOnly Property ServiceType_OfferDiscountCodes() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return False
      End If
      ' Returned directly from the resolved entry, with no conversion.
      Return LK.OfferDiscountCodes
    End Get
  End Property
  Public ReadOnly Property ServiceType_OfferDiscountCodes_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", l) Then
        l = GetTextString("OfferDiscountCodes", "Offer Discount Codes")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' Boolean fields have no empty state to test, so the default rule shows them in every
            ' view mode.
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_OfferBursary"
  ''' <summary>
  ''' Shares the False fallback of the other Boolean lookup columns.
  ''' </summary>
  <VSEditor("tblServiceType", "OfferBursary")>
  Public ReadOnly Property ServiceType_OfferBursary() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return False
      End If
      Return LK.OfferBursary
    End Get
  End Property
  Public ReadOnly Property ServiceType_OfferBursary_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_OfferBursary", l) Then
        l = GetTextString("OfferBursary", "Offer Bursary")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_OfferBursary_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_OfferBursary")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_Require2ndContact"
  ''' <summary>
  ''' Same pattern: False in design mode and when the lookup does not resolve.
  ''' </summary>
  <VSEditor("tblServiceType", "Require2ndContact")>
  Public ReadOnly Property ServiceType_Require2ndContact() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return False
      End If
      Return LK.Require2ndContact
    End Get
  End Property
  Public ReadOnly Property ServiceType_Require2ndContact_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_Require2ndContact", l) Then
        ' Label override first, then localized text under Require2ndContact.
        l = GetTextString("Require2ndContact", "Require 2nd Contact")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_Require2ndContact_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_Require2ndContact")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_EmailTemplateApplicationSuccess"
  ''' <summary>
  ''' Returns the entry's nullable Guid for this template, or Nothing when no service type resolves.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
  Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.EmailTemplateApplicationSuccess
    End Get
  End Property
  Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", l) Then
        l = GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' Hidden in the default view when no template is set or no service type resolves.
            If ServiceType_EmailTemplateApplicationSuccess Is Nothing Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_EmailTemplateWelcomeMessage"
  ''' <summary>
  ''' Read-only Guid? projection, resolved through the same cached lookup as the other columns.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
  Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.EmailTemplateWelcomeMessage
    End Get
  End Property
  Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", l) Then
        l = GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' The same Is Nothing emptiness rule as the other template columns.
            If ServiceType_EmailTemplateWelcomeMessage Is Nothing Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_EmailTemplateWithdrawalProcessed"
  ''' <summary>
  ''' Returns Nothing when the lookup is unresolved, as the other Guid? columns do.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
  Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.EmailTemplateWithdrawalProcessed
    End Get
  End Property
  Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", l) Then
        l = GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' Hidden in the default view when no template is set.
            If ServiceType_EmailTemplateWithdrawalProcessed Is Nothing Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region "LK Properties ServiceType_EmailTemplateApplicationAccepted"
  ''' <summary>
  ''' This template column follows the same design-mode, lookup and Nothing rules as the three
  ''' above.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
  Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If LK Is Nothing Then
        Return Nothing
      End If
      Return LK.EmailTemplateApplicationAccepted
    End Get
  End Property
  Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label() As String
    Get
      Dim l As String = ""
      If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", l) Then
        l = GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
      End If
      Return l
    End Get
  End Property
  Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseEnum
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueEnum
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultEnum
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultView Then
            ' Hidden in the default view when no template is set or no service type resolves.
            If ServiceType_EmailTemplateApplicationAccepted Is Nothing Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      ' Reached only for an enum value other than the three handled above.
      Return False
    End Get
  End Property
#End Region

#End Region

End Class
