' Exposes one service-request model to data binding, with each field offered as a value property
' plus _Label and _Visible companions, and a _Formatted companion for the dates and the status.
' The model is held by the base class through the LKServiceRequestModel property, and every value
' getter reads it from there. When IsDesignMode is true or no model is held, each getter returns a
' fixed value instead, so the derived label, visibility and formatting properties still produce
' output. Labels and visibility first consult per-user settings in the base class
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and fall back to language
' strings or data-driven rules. EnsureItemLoadedAsync fetches the model once through
' ServiceRequestProxy and stores it through the same property.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

''' <summary>
''' Most members follow one pattern: a value getter that guards against design mode or a missing
''' model, a label that prefers a user override, and a visibility flag driven by a three-way enum.
''' Members that depart from this pattern are noted where they appear.
''' </summary>
Public Class LKServiceRequestViewModel
    Inherits LKBaseViewModel
    Implements ILKServiceRequestViewModel

#Region "Constructor(s)"
    ''' <summary>
    ''' Does no work of its own beyond the base constructor; no model is held until
    ''' LKServiceRequestModel is set or EnsureItemLoadedAsync succeeds.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Fields()"
    ''' <summary>
    ''' Typed view of the base class's LKBaseModel, so this class and the base share one stored
    ''' model. Every other value property in this class reads through this getter.
    ''' </summary>
    Public Property LKServiceRequestModel As LKServiceRequestModel Implements ILKServiceRequestViewModel.LKServiceRequestModel
        Get
            ' Returns whatever the base holds, converted to LKServiceRequestModel; it is Nothing
            ' until something assigns a model.
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKServiceRequestModel)
            ' Writes into the base storage, so base members that read LKBaseModel see the same
            ' instance.
            MyBase.LKBaseModel = value
            ' Change notification is raised only under the name "LKServiceRequestModel". The
            ' derived properties below (ID, Status_Formatted, the _Visible flags and so on) raise
            ' none of their own when the model is swapped.
            MyBase.RaisePropertyChanged("LKServiceRequestModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID. It yields a fixed Guid parsed from a constant whenever the model
    ''' cannot be read, so callers never see Nothing here.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Short-circuits through OrElse, so the model is dereferenced only when it exists and
            ' IsDesignMode is false.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKServiceRequestModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Label for the request as a whole. Unlike the field labels, it is looked up by the literal
    ''' key "ServiceRequest" rather than through NameOf.
    ''' </summary>
    Public ReadOnly Property ServiceRequest_Label As String
        Get
            Dim ls = ""
            ' UserGetLabelDsc is given an empty ls; when it returns True, the text it left in ls
            ' is used as-is and the language lookup is skipped.
            If UserGetLabelDsc("ServiceRequest", ls) Then Return ls
            ' The fallback passes a resource key and English text to
            ' XperiosLanguage.GetLanguageString, and whatever that returns becomes the label.
            Return XperiosLanguage.GetLanguageString("ServiceRequest", "Service Request")'Service Request
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the request section itself, decided only by the user setting: Hide gives
    ''' False, while Show and Notspecified give True.
    ''' </summary>
    Public ReadOnly Property ServiceRequest_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is asked with the same key text as the label lookup; the
            ' result is matched against the three CheckVisibilityEnum members only.
            Select Case MyBase.UserCodeCheckVisibility("ServiceRequest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only when the enum value matches none of the three cases, in which case the
            ' element is hidden. Every _Visible property below ends the same way.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer category taken from the model; design mode or a missing model yields 1.
    ''' </summary>
    Public ReadOnly Property ContactCategory As Integer Implements ILKServiceRequestViewModel.ContactCategory
        Get
            ' The fixed 1 is non-zero, so ContactCategory_Visible stays True under Notspecified
            ' even before a model is loaded.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return 1
            Return LKServiceRequestModel.ContactCategory
        End Get
    End Property

    ''' <summary>
    ''' NameOf on a member access yields only the final identifier, so the key passed here is
    ''' "ContactCategory", the same text used by the visibility check.
    ''' </summary>
    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim ls = ""
            ' NameOf is checked by the compiler, so renaming the model property changes this key
            ' as well, while the literal keys in the _Visible properties would not follow.
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.ContactCategory), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")'Contact Category
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as ServiceRequest_Visible, except that Notspecified hides the field when
    ''' the category is 0.
    ''' </summary>
    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a loaded model with ContactCategory 0 and no user setting gives
                    ' False, while 3 gives True.
                    If ContactCategory = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid of the venue. It is Nothing when the model holds no venue, and a fixed Guid
    ''' value in design mode or when no model is loaded.
    ''' </summary>
    Public ReadOnly Property VenueID As System.Nullable(Of Guid) Implements ILKServiceRequestViewModel.VenueID
        Get
            ' Because this early return yields a Guid that has a value, VenueID_Visible treats the
            ' "no model" case as having a venue.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' From here on the model is known to exist; only its HasValue decides between the
            ' stored Guid and Nothing.
            If LKServiceRequestModel IsNot Nothing AndAlso LKServiceRequestModel.VenueID.HasValue Then
                Return LKServiceRequestModel.VenueID
            End If
            ' An empty model value propagates as Nothing, which VenueID_Visible uses to hide the
            ' field under Notspecified.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Label key resolves to "VenueID" through NameOf; the fallback English text is "Venue ID".
    ''' </summary>
    Public ReadOnly Property VenueID_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.VenueID), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("VenueID", "Venue ID")'Venue ID
        End Get
    End Property

    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Is Nothing on a Nullable(Of Guid) is True exactly when HasValue is False.
                    If VenueID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid of the debtor, passed straight through from the model, or the fixed Guid
    ''' when the model cannot be read.
    ''' </summary>
    Public ReadOnly Property Debtor As System.Guid Implements ILKServiceRequestViewModel.Debtor
        Get
            ' Same guard as ID; the model is not read in design mode even when one is set.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKServiceRequestModel.Debtor
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.Debtor), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")'Debtor
        End Get
    End Property

    ''' <summary>
    ''' The debtor has no emptiness rule, so under Notspecified it is shown even when the model's
    ''' Guid is empty.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Booker Guid, read exactly like Debtor: fixed Guid in design mode or with no model, otherwise
    ''' the model value unchanged.
    ''' </summary>
    Public ReadOnly Property Booker As System.Guid Implements ILKServiceRequestViewModel.Booker
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKServiceRequestModel.Booker
        End Get
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.Booker), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("Booker", "Booker")'Booker
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user setting; Notspecified shows the booker regardless of its
    ''' value.
    ''' </summary>
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Service type Guid passed through from the model, with the same design-mode and null-model
    ''' fallback as the other Guid fields.
    ''' </summary>
    Public ReadOnly Property ServiceType As System.Guid Implements ILKServiceRequestViewModel.ServiceType
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKServiceRequestModel.ServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.ServiceType), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")'Service Type
        End Get
    End Property

    ''' <summary>
    ''' No data check under Notspecified, so the service type is shown whenever the user setting is
    ''' not Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Academic year Guid from the model, or the fixed Guid when IsDesignMode is true or no model
    ''' is held.
    ''' </summary>
    Public ReadOnly Property AcademicYear As System.Guid Implements ILKServiceRequestViewModel.AcademicYear
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKServiceRequestModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.AcademicYear), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")'Academic Year
        End Get
    End Property

    ''' <summary>
    ''' Shown under Show or Notspecified; only an explicit Hide, or an unmatched enum value, removes
    ''' it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Request date as a plain DateTime, so it can never be Nothing; design mode or a missing model
    ''' yields the fixed date parsed by CDate.
    ''' </summary>
    Public ReadOnly Property RequestDate As System.DateTime Implements ILKServiceRequestViewModel.RequestDate
        Get
            ' CDate parses its argument using the current culture's date rules.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKServiceRequestModel.RequestDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the request date. A per-user formatted value wins; otherwise the date is
    ''' formatted locally.
    ''' </summary>
    Public ReadOnly Property RequestDate_Formatted As String
        Get
            Dim ls = ""
            ' UserGetFormattedValue follows the same contract as UserGetLabelDsc: it returns True
            ' and leaves the text in ls when a user format applies.
            If UserGetFormattedValue(NameOf(LKServiceRequestModel.RequestDate), ls) Then Return ls
            ' The pattern "dd-MMM-yy" gives a two-digit day, the abbreviated month name in
            ' CurrentUICulture, and a two-digit year, separated by hyphens.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDate)
        End Get
    End Property

    Public ReadOnly Property RequestDate_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.RequestDate), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("RequestDate", "Request Date")'Request Date
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the request date is hidden only when it equals Date.MinValue, the default
    ''' of an unset DateTime.
    ''' </summary>
    Public ReadOnly Property RequestDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("RequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The fixed date used when no model is held differs from Date.MinValue, so the
                    ' field stays visible in that case.
                    If RequestDate = Date.MinValue Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' One-letter status code taken from the model; design mode or a missing model yields "B",
    ''' which Status_Formatted maps to "Basket".
    ''' </summary>
    Public ReadOnly Property Status As String Implements ILKServiceRequestViewModel.Status
        Get
            ' Because "B" is not empty, Status_Visible is True under Notspecified when no model is
            ' loaded.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return "B"
            Return LKServiceRequestModel.Status
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status into display text unless a per-user formatted value is supplied.
    ''' The comparison is case-sensitive, so "b" falls to Case Else and gives "".
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim ls = ""
            ' A user-level format replaces the whole mapping below, including the empty result for
            ' unknown codes.
            If UserGetFormattedValue(NameOf(LKServiceRequestModel.Status), ls) Then Return ls
            ' Select Case on strings uses VB string equality, under which Nothing and "" compare
            ' equal, so an empty status is caught by the first case.
            Select Case Status
                ' Matches both Nothing and "", returning "" for each.
                Case Nothing
                    Return ""
                Case "B"
                    Return "Basket"
                Case "C"
                    Return "Cancelled"
                Case "D"
                    ' The text returned for "D" is kept exactly as written, because callers may
                    ' compare against it.
                    Return "Declained By Teacher"
                Case "I"
                    Return "InReview"
                Case "P"
                    Return "Processed"
                Case "R"
                    Return "Requires Approval"
                Case "W"
                    Return "Waiting"
                ' Any code not listed, for example "X", gives an empty string rather than an
                ' error.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.Status), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("Status", "Status")'Status
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the status is hidden when empty; the VB = operator also treats a Nothing
    ''' status as equal to "".
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a model whose Status is Nothing makes this comparison True, so
                    ' the field is hidden.
                    If Status = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-status visibility flags. This one and the six that follow consult only the user setting
    ''' under their own "Status_" key, never the current Status value; all default to True under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Status_Basket_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Basket")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The key here is "Status_DeclinedByTeacher"; it is a separate setting from the "D" text
    ''' returned by Status_Formatted.
    ''' </summary>
    Public ReadOnly Property Status_DeclinedByTeacher_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_DeclinedByTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_InReview_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_InReview")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_Processed_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Processed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_RequiresApproval_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_RequiresApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_Waiting_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid of the prospectus item, following the same three-way result as VenueID: fixed
    ''' Guid without a model, the model value when present, otherwise Nothing.
    ''' </summary>
    Public ReadOnly Property ProspectusItem As System.Nullable(Of Guid) Implements ILKServiceRequestViewModel.ProspectusItem
        Get
            ' Returning a Guid here, rather than Nothing, is what keeps ProspectusItem_Visible
            ' True under Notspecified when nothing is loaded.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKServiceRequestModel IsNot Nothing AndAlso LKServiceRequestModel.ProspectusItem.HasValue Then
                Return LKServiceRequestModel.ProspectusItem
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.ProspectusItem), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")'Prospectus Item
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the prospectus item shows only when ProspectusItem has a value.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Calls the ProspectusItem getter again, so the design-mode and null-model
                    ' checks run a second time on each read.
                    If ProspectusItem Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Resource group as a nullable Guid, resolved in the same order as VenueID: design or no
    ''' model, then the model value, then Nothing.
    ''' </summary>
    Public ReadOnly Property ResourceGroup As System.Nullable(Of Guid) Implements ILKServiceRequestViewModel.ResourceGroup
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKServiceRequestModel IsNot Nothing AndAlso LKServiceRequestModel.ResourceGroup.HasValue Then
                Return LKServiceRequestModel.ResourceGroup
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.ResourceGroup), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")'Resource Group
        End Get
    End Property

    ''' <summary>
    ''' Hidden under Notspecified when ResourceGroup is Nothing; Hide and Show override the data
    ''' entirely.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ResourceGroup Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable resource Guid; an empty model value becomes Nothing, a set one is returned
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property ResourceID As System.Nullable(Of Guid) Implements ILKServiceRequestViewModel.ResourceID
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKServiceRequestModel IsNot Nothing AndAlso LKServiceRequestModel.ResourceID.HasValue Then
                Return LKServiceRequestModel.ResourceID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.ResourceID), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")'Resource ID
        End Get
    End Property

    ''' <summary>
    ''' For example, a loaded model whose ResourceID has no value makes the getter return Nothing,
    ''' and with no user setting this returns False.
    ''' </summary>
    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ResourceID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Activity rate Guid passed through from the model, with no nullable handling because the
    ''' model exposes a plain Guid.
    ''' </summary>
    Public ReadOnly Property ActivityRate As System.Guid Implements ILKServiceRequestViewModel.ActivityRate
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKServiceRequestModel.ActivityRate
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.ActivityRate), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")'Activity Rate
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable start date. It is Nothing when the model has none, and the fixed CDate value in
    ''' design mode or with no model.
    ''' </summary>
    Public ReadOnly Property FromDate As System.Nullable(Of DateTime) Implements ILKServiceRequestViewModel.FromDate
        Get
            ' CDate returns a Date, which converts implicitly to Nullable(Of DateTime) with a
            ' value.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKServiceRequestModel IsNot Nothing AndAlso LKServiceRequestModel.FromDate.HasValue Then
                Return LKServiceRequestModel.FromDate
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Formatted start date: a user format wins, an empty date gives "", and any other date uses
    ''' the same "dd-MMM-yy" pattern as RequestDate.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim ls = ""
            If UserGetFormattedValue(NameOf(LKServiceRequestModel.FromDate), ls) Then Return ls
            ' Returns early so an empty date never reaches String.Format.
            If FromDate Is Nothing Then Return ""
            ' Passing the Nullable boxes its underlying DateTime, so the date format specifier
            ' applies as it would to a plain Date.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
        End Get
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.FromDate), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("FromDate", "From Date")'From Date
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the start date shows only when FromDate has a value; with no model it has
    ''' one, so the field is shown.
    ''' </summary>
    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Mirrors the check in FromDate_Formatted, so a hidden field and an empty
                    ' formatted text occur together when no user setting applies.
                    If FromDate Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Quantity from the model, or 1 in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property Quantity As Integer Implements ILKServiceRequestViewModel.Quantity
        Get
            ' Using 1 rather than 0 keeps Quantity_Visible True in these cases.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return 1
            Return LKServiceRequestModel.Quantity
        End Get
    End Property

    Public ReadOnly Property Quantity_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.Quantity), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("Quantity", "Quantity")'Quantity
        End Get
    End Property

    ''' <summary>
    ''' Quantity is hidden under Notspecified when it is 0; negative values still count as present.
    ''' </summary>
    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a loaded model with Quantity 0 gives False, and one with
                    ' Quantity 2 gives True.
                    If Quantity = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Duration from the model, falling back to 1 in the same cases as Quantity.
    ''' </summary>
    Public ReadOnly Property Duration As Integer Implements ILKServiceRequestViewModel.Duration
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return 1
            Return LKServiceRequestModel.Duration
        End Get
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.Duration), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("Duration", "Duration")'Duration
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Quantity_Visible: a zero duration hides the field when no user setting applies.
    ''' </summary>
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Compared with 0 only, so any non-zero duration, including a negative one, is
                    ' shown.
                    If Duration = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First of six Boolean term flags, numbered 1 to 6, each passed through from the model and
    ''' False in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property TermRequired1 As Boolean Implements ILKServiceRequestViewModel.TermRequired1
        Get
            ' The fallback here is False; the visibility flags of these term fields do not look at
            ' the value at all.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return False
            Return LKServiceRequestModel.TermRequired1
        End Get
    End Property

    Public ReadOnly Property TermRequired1_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.TermRequired1), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("TermRequired1", "Term Required 1")'Term Required 1
        End Get
    End Property

    ''' <summary>
    ''' Visibility of each TermRequired field depends only on the user setting, so under
    ''' Notspecified a False flag is still shown.
    ''' </summary>
    Public ReadOnly Property TermRequired1_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TermRequired1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second term flag, read the same way as TermRequired1 with its own model property and keys.
    ''' </summary>
    Public ReadOnly Property TermRequired2 As Boolean Implements ILKServiceRequestViewModel.TermRequired2
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return False
            Return LKServiceRequestModel.TermRequired2
        End Get
    End Property

    Public ReadOnly Property TermRequired2_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.TermRequired2), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("TermRequired2", "Term Required 2")'Term Required 2
        End Get
    End Property

    Public ReadOnly Property TermRequired2_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TermRequired2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Third term flag; False when IsDesignMode is true or no model is held.
    ''' </summary>
    Public ReadOnly Property TermRequired3 As Boolean Implements ILKServiceRequestViewModel.TermRequired3
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return False
            Return LKServiceRequestModel.TermRequired3
        End Get
    End Property

    Public ReadOnly Property TermRequired3_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.TermRequired3), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("TermRequired3", "Term Required 3")'Term Required 3
        End Get
    End Property

    Public ReadOnly Property TermRequired3_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TermRequired3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fourth term flag, passed through from the model without change.
    ''' </summary>
    Public ReadOnly Property TermRequired4 As Boolean Implements ILKServiceRequestViewModel.TermRequired4
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return False
            Return LKServiceRequestModel.TermRequired4
        End Get
    End Property

    Public ReadOnly Property TermRequired4_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.TermRequired4), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("TermRequired4", "Term Required 4")'Term Required 4
        End Get
    End Property

    Public ReadOnly Property TermRequired4_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TermRequired4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fifth term flag; its label falls back to "Term Required 5" when no user label exists.
    ''' </summary>
    Public ReadOnly Property TermRequired5 As Boolean Implements ILKServiceRequestViewModel.TermRequired5
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return False
            Return LKServiceRequestModel.TermRequired5
        End Get
    End Property

    Public ReadOnly Property TermRequired5_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.TermRequired5), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("TermRequired5", "Term Required 5")'Term Required 5
        End Get
    End Property

    Public ReadOnly Property TermRequired5_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TermRequired5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sixth and last term flag, with the same guard and fallback as the other five.
    ''' </summary>
    Public ReadOnly Property TermRequired6 As Boolean Implements ILKServiceRequestViewModel.TermRequired6
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return False
            Return LKServiceRequestModel.TermRequired6
        End Get
    End Property

    Public ReadOnly Property TermRequired6_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.TermRequired6), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("TermRequired6", "Term Required 6")'Term Required 6
        End Get
    End Property

    Public ReadOnly Property TermRequired6_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TermRequired6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date of teacher approval: Nothing when the model has none, the fixed CDate value
    ''' when no model can be read.
    ''' </summary>
    Public ReadOnly Property DateApprovedByTeacher As System.Nullable(Of DateTime) Implements ILKServiceRequestViewModel.DateApprovedByTeacher
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKServiceRequestModel IsNot Nothing AndAlso LKServiceRequestModel.DateApprovedByTeacher.HasValue Then
                Return LKServiceRequestModel.DateApprovedByTeacher
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Formatted approval date: a user format first, an empty string for a missing date, otherwise
    ''' "dd-MMM-yy" in CurrentUICulture.
    ''' </summary>
    Public ReadOnly Property DateApprovedByTeacher_Formatted As String
        Get
            Dim ls = ""
            If UserGetFormattedValue(NameOf(LKServiceRequestModel.DateApprovedByTeacher), ls) Then Return ls
            ' The getter is called here and again on the next line, so each read repeats the
            ' design-mode and model checks.
            If DateApprovedByTeacher Is Nothing Then Return ""
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateApprovedByTeacher)
        End Get
    End Property

    Public ReadOnly Property DateApprovedByTeacher_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.DateApprovedByTeacher), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("DateApprovedByTeacher", "Date Approved By Teacher")'Date Approved By Teacher
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified only once an approval date exists.
    ''' </summary>
    Public ReadOnly Property DateApprovedByTeacher_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DateApprovedByTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DateApprovedByTeacher Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable processing date, resolved in the same order as DateApprovedByTeacher.
    ''' </summary>
    Public ReadOnly Property DateProcessed As System.Nullable(Of DateTime) Implements ILKServiceRequestViewModel.DateProcessed
        Get
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKServiceRequestModel IsNot Nothing AndAlso LKServiceRequestModel.DateProcessed.HasValue Then
                Return LKServiceRequestModel.DateProcessed
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Formatted processing date, with the same precedence as the other date fields: user format,
    ''' then empty for Nothing, then the "dd-MMM-yy" pattern.
    ''' </summary>
    Public ReadOnly Property DateProcessed_Formatted As String
        Get
            Dim ls = ""
            If UserGetFormattedValue(NameOf(LKServiceRequestModel.DateProcessed), ls) Then Return ls
            If DateProcessed Is Nothing Then Return ""
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateProcessed)
        End Get
    End Property

    Public ReadOnly Property DateProcessed_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.DateProcessed), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("DateProcessed", "Date Processed")'Date Processed
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, hidden while DateProcessed is Nothing.
    ''' </summary>
    Public ReadOnly Property DateProcessed_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DateProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DateProcessed Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes from the model, or the literal "(Notes Value)" in design mode or without a
    ''' model.
    ''' </summary>
    Public ReadOnly Property Notes As String Implements ILKServiceRequestViewModel.Notes
        Get
            ' That literal is non-empty, so Notes_Visible is True under Notspecified before a
            ' model is loaded.
            If IsDesignMode OrElse LKServiceRequestModel Is Nothing Then Return "(Notes Value)"
            Return LKServiceRequestModel.Notes
        End Get
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim ls = ""
            If UserGetLabelDsc(NameOf(LKServiceRequestModel.Notes), ls) Then Return ls
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")'Notes
        End Get
    End Property

    ''' <summary>
    ''' Notes are hidden under Notspecified when empty; the VB = comparison also treats Nothing as
    ''' "".
    ''' </summary>
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a loaded model with Notes Nothing gives True here and hides the
                    ' field.
                    If Notes = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Navigation: EnsureLoadedAsync()"

    ''' <summary>
    ''' Delegates to GetDisplayName, so the text returned comes entirely from that member.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return Me.GetDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Loads the model at most once. It returns an empty ServerReplyContext when a model is already
    ''' held or the fetch succeeds, and the proxy's reply converted to a context when the fetch
    ''' fails.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' The ID argument is not consulted when a model is already held, so later calls with a
        ' different ID return at once; to show another item the caller sets LKServiceRequestModel
        ' itself.
        If Me.LKServiceRequestModel IsNot Nothing Then Return New ServerReplyContext

        ' A new ServiceRequestProxy is created for each call, and the lookup is awaited.
        Dim Reply = Await (New ServiceRequestProxy).ServiceRequestLookupItemAsync(ID)
        ' On failure the held model stays as it was (Nothing at this point), so every value getter
        ' keeps returning its fixed fallback.
        If Reply.Success = False Then Return Reply.ToServerReplyContext

        ' Assigning through the property stores the model in the base class and raises the
        ' "LKServiceRequestModel" change notification.
        Me.LKServiceRequestModel = Reply.Model

        ' A freshly constructed ServerReplyContext is returned for success, the same value as the
        ' early return at the start.
        Return New ServerReplyContext
    End Function
#End Region
End Class
