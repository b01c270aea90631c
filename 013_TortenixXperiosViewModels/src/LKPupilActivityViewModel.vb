' Presents one pupil activity record to a data-bound view. Most fields appear as up to four
' properties: the raw value, a _Formatted display string, a _Label caption and a _Visible flag.
' Every raw value getter except Balance returns a fixed placeholder when Bootstrapper.IsDesignMode
' is set or no model is loaded, and otherwise reads the model stored in the base class's
' LKBaseModel. Each label, formatted text and visibility flag first asks a base class hook
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and uses its own built-in rule
' only when that hook declines. Balance is the one value computed here, and DisplayName defers to
' GetDisplayName.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.SDKCore

''' <summary>
''' Declared MustInherit, so it is only used through a derived type. It implements
''' ILKPupilActivityViewModel by forwarding each interface member to the model, adding placeholders
''' for design mode and for the no-model case.
''' </summary>
Public MustInherit Class LKPupilActivityViewModel
    Inherits LKBaseViewModel
    Implements ILKPupilActivityViewModel

#Region "Properties"
    ''' <summary>
    ''' Typed access to the base class's LKBaseModel. The getter hands back whatever the base holds,
    ''' and the setter writes the same slot, so assigning either property replaces the record that
    ''' every getter below reads.
    ''' </summary>
    Public Property LKPupilActivityModel As LKPupilActivityModel Implements ILKPupilActivityViewModel.LKPupilActivityModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As LKPupilActivityModel)
            Me.LKBaseModel = value
            ' The string must match the property name exactly for bindings on LKPupilActivityModel
            ' to refresh. This setter raises no notification for the other properties, such as
            ' FirstName or Balance, even though their values change with the model.
            RaisePropertyChanged("LKPupilActivityModel")
        End Set
    End Property


    ''' <summary>
    ''' Design mode and a missing model both give Nothing here. LeaveReason and the other optional
    ''' Guids further down give a placeholder Guid in those cases instead.
    ''' </summary>
    Public ReadOnly Property PupilID As Guid? Implements ILKPupilActivityViewModel.PupilID
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Nothing Else Return LKPupilActivityModel.PupilID
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets first say: if it returns True, the text in strLabel is the caption. If
    ''' it returns False, the caption comes from XperiosLanguage under the key "PupilID", with
    ''' "Pupil ID" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Label As String
        Get
            ' Starts empty, so if UserGetLabelDsc returns True without supplying any text, the
            ' caption is an empty string rather than Nothing.
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID", strLabel) Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Turns the hook's answer into a flag. Hide gives False, Show gives True, and Notspecified
    ''' also gives True, so the ID is shown by default even when PupilID is Nothing. Any other enum
    ''' value falls to Case Else and hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Copied straight from the model as a nullable Guid. Design mode and a missing model both give
    ''' Nothing, as PupilID does.
    ''' </summary>
    Public ReadOnly Property Debtor As Guid? Implements ILKPupilActivityViewModel.Debtor
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Nothing Else Return LKPupilActivityModel.Debtor
        End Get
    End Property
    ''' <summary>
    ''' Key and default text are both "Debtor", so without a language entry or a hook override the
    ''' caption is the field name itself.
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' As with PupilID_Visible, Notspecified shows the field without testing whether Debtor has a
    ''' value. Only fields whose Notspecified branch tests the value are hidden when that value is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nothing covers both an unset value in the model and the design-time or no-model case, so a
    ''' caller cannot tell these apart from this property alone.
    ''' </summary>
    Public ReadOnly Property Booker As Guid? Implements ILKPupilActivityViewModel.Booker
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Nothing Else Return LKPupilActivityModel.Booker
        End Get
    End Property
    Public ReadOnly Property Booker_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown by default: the Notspecified branch returns True without reading Booker.
    ''' </summary>
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-letter code read from the model. Design mode and a missing model report "A", which
    ''' Status_Formatted turns into "Active".
    ''' </summary>
    Public ReadOnly Property Status As String Implements ILKPupilActivityViewModel.Status
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "A" Else Return LKPupilActivityModel.Status
        End Get
    End Property
    ''' <summary>
    ''' When the hook supplies no text, the code is translated into fixed English. For example, a
    ''' Status of "W" returns "Waiting List" and "O" returns "OfferedPlace". These strings do not
    ''' pass through XperiosLanguage, unlike the labels. Any code not listed returns an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("Status", strFormatted) Then
                Select Case Status
                    ' In VB, a String compared with Nothing using = also matches "", so both a
                    ' Nothing status and an empty status return an empty result before any letter
                    ' is tested.
                    Case Is = Nothing : Return ""
                    Case "A" : Return "Active"
                    Case "C" : Return "Cancelled"
                    Case "E" : Return "Evaluation Required"
                    Case "I" : Return "Invited from Waiting List"
                    Case "M" : Return "Modification Requested"
                    Case "O" : Return "OfferedPlace"
                    Case "P" : Return "Rejected - Pending Cancellation"
                    Case "R" : Return "Requested Cancellation"
                    Case "W" : Return "Waiting List"
                    Case "X" : Return "Cancelled Application"
                    Case Else : Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue returned True, because every Select branch
            ' above returns. The hook's text is then passed through unchanged.
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Status", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the ID fields above, an unspecified hook result here depends on the data, so an empty
    ''' status hides the field.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB treats Nothing as equal to "", so a missing status is hidden just like an
                    ' empty one. Under Notspecified, design mode and the no-model case show the
                    ' field, because Status then reads "A".
                    If Status = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The placeholder is a String returned from a Date? property, so VB converts it on return,
    ''' parsing the text under the current culture's rules. Outside design mode the model's
    ''' StartDate is returned as is, and it can be Nothing.
    ''' </summary>
    Public ReadOnly Property StartDate As Date? Implements ILKPupilActivityViewModel.StartDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "01-Jan-2000" Else Return LKPupilActivityModel.StartDate
        End Get
    End Property
    ''' <summary>
    ''' Uses the UI culture, so the month abbreviation follows the interface language. The pattern
    ''' dd-MMM-yy gives a two-digit day, the culture's abbreviated month name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("StartDate", strFormatted) Then
                ' No HasValue check here: a StartDate of Nothing reaches String.Format as a null
                ' argument, which formats as an empty string, so the result is "" rather than an
                ' exception.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", StartDate)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("StartDate", strLabel) Then
                Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the start date; only its Notspecified branch depends on the data.
    ''' </summary>
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Returns HasValue directly instead of using an If as the later dates do, with the
                ' same effect: no start date, no field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return StartDate.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The If/Else on HasValue returns the model's date when one is present and Nothing otherwise,
    ''' which is the same as returning the model value directly. Design mode and the no-model case
    ''' get the converted placeholder date.
    ''' </summary>
    Public ReadOnly Property FinishDate As Date? Implements ILKPupilActivityViewModel.FinishDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "01-Jan-2000" Else If LKPupilActivityModel.FinishDate.HasValue Then Return LKPupilActivityModel.FinishDate Else Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Only a present date is formatted. With no finish date and no hook answer, control falls
    ''' through and returns strFormatted, which is still the empty string it started as.
    ''' </summary>
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("FinishDate", strFormatted) Then
                If FinishDate.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", FinishDate)
                End If
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("FinishDate", strLabel) Then
                Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility here depends on FinishDate only under Notspecified; Hide and Show are taken as
    ''' given.
    ''' </summary>
    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A record without a finish date hides this field unless the hook answers
                    ' Show. In design mode the placeholder date makes HasValue True, so the field
                    ' appears there.
                    If Not FinishDate.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read in the same way as FinishDate. Because design mode fills in a date,
    ''' LeaveRequestDate_Visible treats the value as present at design time.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate As Date? Implements ILKPupilActivityViewModel.LeaveRequestDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "01-Jan-2000" Else If LKPupilActivityModel.LeaveRequestDate.HasValue Then Return LKPupilActivityModel.LeaveRequestDate Else Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Dates are formatted with CurrentUICulture, while the money fields further down call
    ''' String.Format without a provider and so use CurrentCulture. When the two cultures differ,
    ''' dates and amounts on the same screen follow different regional settings.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("LeaveRequestDate", strFormatted) Then
                If LeaveRequestDate.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", LeaveRequestDate)
                End If
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("LeaveRequestDate", strLabel) Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' An empty LeaveRequestDate hides this field under Notspecified, as with FinishDate and
    ''' OfferDate.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not LeaveRequestDate.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free text from the model. In design mode or with no model, the view shows the literal
    ''' "(LeaveRequestInfo Value)" in its place.
    ''' </summary>
    Public ReadOnly Property LeaveRequestInfo As String Implements ILKPupilActivityViewModel.LeaveRequestInfo
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "(LeaveRequestInfo Value)" Else Return LKPupilActivityModel.LeaveRequestInfo
        End Get
    End Property
    Public ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("LeaveRequestInfo", strLabel) Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing text hides the field under Notspecified. The placeholder
                    ' text is non-empty, so the field is shown in design mode and when no model is
                    ' loaded.
                    If LeaveRequestInfo = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read as free text like LeaveRequestInfo, with its own field-named placeholder.
    ''' </summary>
    Public ReadOnly Property LeaveReasonInfo As String Implements ILKPupilActivityViewModel.LeaveReasonInfo
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "(LeaveReasonInfo Value)" Else Return LKPupilActivityModel.LeaveReasonInfo
        End Get
    End Property
    Public ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("LeaveReasonInfo", strLabel) Then
                Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same empty-string test as LeaveRequestInfo_Visible, and VB's
                    ' Nothing-equals-"" rule applies here too.
                    If LeaveReasonInfo = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' From here on, the optional Guids return a parsed placeholder Guid in design mode or with no
    ''' model, rather than Nothing. HasValue is therefore True in those cases, and
    ''' LeaveReason_Visible shows the field.
    ''' </summary>
    Public ReadOnly Property LeaveReason As Guid? Implements ILKPupilActivityViewModel.LeaveReason
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If LKPupilActivityModel.LeaveReason.HasValue Then Return LKPupilActivityModel.LeaveReason Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("LeaveReason", strLabel) Then
                Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Only an absent LeaveReason hides the field under Notspecified; any Guid, including the
    ''' placeholder, counts as present.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not LeaveReason.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Date, so a model with no application time still returns a Date value. The
    ''' Visible rule below detects that case by comparing with Nothing.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime As Date Implements ILKPupilActivityViewModel.ApplicationDateTime
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "01-Jan-2000" Else Return LKPupilActivityModel.ApplicationDateTime
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("ApplicationDateTime", strFormatted) Then
                ' The pattern has no hour or minute, so although the value carries a time, two
                ' applications made on the same day format the same.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ApplicationDateTime", strLabel) Then
                Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a Date, Nothing is the type's default value (midnight at the start of
                    ' year 1), so the field is hidden only when the model holds that default. Any
                    ' real date, including the design-time placeholder, shows it.
                    If ApplicationDateTime = Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Plain text reference copied from the model, with a field-named placeholder for design mode
    ''' and the no-model case.
    ''' </summary>
    Public ReadOnly Property ApplicationRef As String Implements ILKPupilActivityViewModel.ApplicationRef
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "(ApplicationRef Value)" Else Return LKPupilActivityModel.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ApplicationRef", strLabel) Then
                Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing reference hides the field under Notspecified.
                    If ApplicationRef = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional link to a discount code. DiscountCodeAmt and DepositDiscountCodeAmt are read from
    ''' the model separately; this class does not relate them to this ID.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID As Guid? Implements ILKPupilActivityViewModel.DiscountCodeID
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If LKPupilActivityModel.DiscountCodeID.HasValue Then Return LKPupilActivityModel.DiscountCodeID Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DiscountCodeID", strLabel) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden under Notspecified only when no discount code is linked.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not DiscountCodeID.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The two bursary slots are separate properties, each with its own ID and amounts
    ''' (Bursary1Amt, DepositBursary1Amt and their Bursary2 counterparts). Because there is no
    ''' collection, adding another slot means a new set of properties plus an interface member.
    ''' </summary>
    Public ReadOnly Property Bursary1 As Guid? Implements ILKPupilActivityViewModel.Bursary1
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If LKPupilActivityModel.Bursary1.HasValue Then Return LKPupilActivityModel.Bursary1 Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Bursary1", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' A present Bursary1 shows the field under Notspecified, whatever Bursary1Amt holds.
    ''' </summary>
    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Bursary1.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second bursary slot, read exactly like Bursary1 and independent of it: either can be set
    ''' without the other.
    ''' </summary>
    Public ReadOnly Property Bursary2 As Guid? Implements ILKPupilActivityViewModel.Bursary2
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If LKPupilActivityModel.Bursary2.HasValue Then Return LKPupilActivityModel.Bursary2 Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Bursary2", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility here does not depend on Bursary1, so a second bursary can appear without a first.
    ''' </summary>
    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Bursary2.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Guid, so there is always a value to return. Design mode and the no-model case
    ''' give the placeholder Guid.
    ''' </summary>
    Public ReadOnly Property VATCode As Guid Implements ILKPupilActivityViewModel.VATCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKPupilActivityModel.VATCode
        End Get
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VATCode", strLabel) Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Always shown under Notspecified, since a non-nullable Guid offers no empty case
                ' for this code to test.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Single, unlike the Decimal money fields, and design mode reports 1. The rate is not used
    ''' here to derive VATValue or DepositVATValue; all three come from the model separately.
    ''' </summary>
    Public ReadOnly Property VATRate As Single Implements ILKPupilActivityViewModel.VATRate
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.VATRate
        End Get
    End Property
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VATRate", strLabel) Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden only at exactly zero; any nonzero rate, fractional or negative, is
                    ' shown.
                    If VATRate = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' All money values are Decimal and read straight from the model. Design mode and the no-model
    ''' case report 1 for each, so a design-time Balance comes out as 2.
    ''' </summary>
    Public ReadOnly Property DepositAmt As Decimal Implements ILKPupilActivityViewModel.DepositAmt
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.DepositAmt
        End Get
    End Property
    Public ReadOnly Property DepositAmt_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("DepositAmt", strFormatted) Then
                ' "{0:c}" uses the thread's CurrentCulture for symbol, separators and decimals:
                ' for example, 12.5 shows as "£12.50" under en-GB and "$12.50" under en-US.
                Return String.Format("{0:c}", DepositAmt)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property DepositAmt_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DepositAmt", strLabel) Then
                Return XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DepositAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero deposit is hidden under Notspecified. Negative amounts are nonzero,
                    ' so they stay visible.
                    If DepositAmt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount-code part of the deposit, kept apart from DiscountCodeAmt on the full fee.
    ''' </summary>
    Public ReadOnly Property DepositDiscountCodeAmt As Decimal Implements ILKPupilActivityViewModel.DepositDiscountCodeAmt
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.DepositDiscountCodeAmt
        End Get
    End Property
    Public ReadOnly Property DepositDiscountCodeAmt_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("DepositDiscountCodeAmt", strFormatted) Then
                Return String.Format("{0:c}", DepositDiscountCodeAmt)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property DepositDiscountCodeAmt_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DepositDiscountCodeAmt", strLabel) Then
                Return XperiosLanguage.GetLanguageString("DepositDiscountCodeAmt", "Deposit Discount Code Amt")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DepositDiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositDiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero means the field is hidden under Notspecified, whether or not
                    ' DiscountCodeID is set.
                    If DepositDiscountCodeAmt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Deposit share of the first bursary, read independently of Bursary1Amt.
    ''' </summary>
    Public ReadOnly Property DepositBursary1Amt As Decimal Implements ILKPupilActivityViewModel.DepositBursary1Amt
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.DepositBursary1Amt
        End Get
    End Property
    Public ReadOnly Property DepositBursary1Amt_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("DepositBursary1Amt", strFormatted) Then
                Return String.Format("{0:c}", DepositBursary1Amt)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property DepositBursary1Amt_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DepositBursary1Amt", strLabel) Then
                ' The default caption is used verbatim when XperiosLanguage has no entry for the
                ' key.
                Return XperiosLanguage.GetLanguageString("DepositBursary1Amt", "Deposit Bursary 1Amt")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DepositBursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositBursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DepositBursary1Amt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Deposit share of the second bursary, mirroring DepositBursary1Amt.
    ''' </summary>
    Public ReadOnly Property DepositBursary2Amt As Decimal Implements ILKPupilActivityViewModel.DepositBursary2Amt
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.DepositBursary2Amt
        End Get
    End Property
    Public ReadOnly Property DepositBursary2Amt_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("DepositBursary2Amt", strFormatted) Then
                Return String.Format("{0:c}", DepositBursary2Amt)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property DepositBursary2Amt_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DepositBursary2Amt", strLabel) Then
                Return XperiosLanguage.GetLanguageString("DepositBursary2Amt", "Deposit Bursary 2Amt")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DepositBursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositBursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DepositBursary2Amt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The goods and VAT parts of the deposit are separate model values. This class neither adds
    ''' them nor checks that they match DepositAmt.
    ''' </summary>
    Public ReadOnly Property DepositGoodsValue As Decimal Implements ILKPupilActivityViewModel.DepositGoodsValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.DepositGoodsValue
        End Get
    End Property
    Public ReadOnly Property DepositGoodsValue_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("DepositGoodsValue", strFormatted) Then
                Return String.Format("{0:c}", DepositGoodsValue)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property DepositGoodsValue_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DepositGoodsValue", strLabel) Then
                Return XperiosLanguage.GetLanguageString("DepositGoodsValue", "Deposit Goods Value")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DepositGoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositGoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero goods value hides the field under Notspecified, as with the other
                    ' deposit amounts.
                    If DepositGoodsValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VAT part of the deposit, read as stored rather than worked out from VATRate.
    ''' </summary>
    Public ReadOnly Property DepositVATValue As Decimal Implements ILKPupilActivityViewModel.DepositVATValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.DepositVATValue
        End Get
    End Property
    Public ReadOnly Property DepositVATValue_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("DepositVATValue", strFormatted) Then
                Return String.Format("{0:c}", DepositVATValue)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property DepositVATValue_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DepositVATValue", strLabel) Then
                Return XperiosLanguage.GetLanguageString("DepositVATValue", "Deposit VATValue")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DepositVATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositVATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DepositVATValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional invoice transaction for the deposit, returned as the model's value or Nothing.
    ''' Design mode and the no-model case give the placeholder Guid.
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID As Guid? Implements ILKPupilActivityViewModel.DepositInvoiceTransID
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If LKPupilActivityModel.DepositInvoiceTransID.HasValue Then Return LKPupilActivityModel.DepositInvoiceTransID Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DepositInvoiceTransID", strLabel) Then
                Return XperiosLanguage.GetLanguageString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when no deposit invoice transaction is recorded.
                    If Not DepositInvoiceTransID.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fee, read from the model. Fee, the discount and bursary amounts, GoodsValue and VATValue are
    ''' all separate values; none is derived from another here.
    ''' </summary>
    Public ReadOnly Property Fee As Decimal Implements ILKPupilActivityViewModel.Fee
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.Fee
        End Get
    End Property
    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("Fee", strFormatted) Then
                Return String.Format("{0:c}", Fee)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Fee_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Fee", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero fee hides the field unless the hook answers Show.
                    If Fee = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Discount-code amount on the fee, the non-deposit counterpart of DepositDiscountCodeAmt.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt As Decimal Implements ILKPupilActivityViewModel.DiscountCodeAmt
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.DiscountCodeAmt
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("DiscountCodeAmt", strFormatted) Then
                Return String.Format("{0:c}", DiscountCodeAmt)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("DiscountCodeAmt", strLabel) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DiscountCodeAmt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First bursary amount on the fee, paired by name with the Bursary1 ID.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt As Decimal Implements ILKPupilActivityViewModel.Bursary1Amt
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.Bursary1Amt
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("Bursary1Amt", strFormatted) Then
                Return String.Format("{0:c}", Bursary1Amt)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Bursary1Amt", strLabel) Then
                ' The default text is shown as written if no translation is found for
                ' "Bursary1Amt".
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Bursary1Amt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second bursary amount, paired with Bursary2.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt As Decimal Implements ILKPupilActivityViewModel.Bursary2Amt
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("Bursary2Amt", strFormatted) Then
                Return String.Format("{0:c}", Bursary2Amt)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Bursary2Amt", strLabel) Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Bursary2Amt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Goods part of the charge, read as stored.
    ''' </summary>
    Public ReadOnly Property GoodsValue As Decimal Implements ILKPupilActivityViewModel.GoodsValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.GoodsValue
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("GoodsValue", strFormatted) Then
                Return String.Format("{0:c}", GoodsValue)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("GoodsValue", strLabel) Then
                Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If GoodsValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VAT part of the charge, read as stored. It is not computed from GoodsValue and VATRate here.
    ''' </summary>
    Public ReadOnly Property VATValue As Decimal Implements ILKPupilActivityViewModel.VATValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.VATValue
        End Get
    End Property
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("VATValue", strFormatted) Then
                Return String.Format("{0:c}", VATValue)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property VATValue_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VATValue", strLabel) Then
                Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If VATValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional invoice transaction for the main charge, separate from DepositInvoiceTransID.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID As Guid? Implements ILKPupilActivityViewModel.InvoiceTransID
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If LKPupilActivityModel.InvoiceTransID.HasValue Then Return LKPupilActivityModel.InvoiceTransID Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", strLabel) Then
                Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not InvoiceTransID.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional Guid copied from the model, with the placeholder Guid in design mode or with no
    ''' model.
    ''' </summary>
    Public ReadOnly Property InterestSource As Guid? Implements ILKPupilActivityViewModel.InterestSource
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If LKPupilActivityModel.InterestSource.HasValue Then Return LKPupilActivityModel.InterestSource Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("InterestSource", strLabel) Then
                Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when InterestSource has no value.
                    If Not InterestSource.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional Guid reference read in the same way as InterestSource.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKPupilActivityViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If LKPupilActivityModel.AdditionalInformationForm.HasValue Then Return LKPupilActivityModel.AdditionalInformationForm Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", strLabel) Then
                Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not AdditionalInformationForm.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional date, Nothing when the model has none. It is formatted and shown only when present,
    ''' like FinishDate.
    ''' </summary>
    Public ReadOnly Property OfferDate As Date? Implements ILKPupilActivityViewModel.OfferDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "01-Jan-2000" Else If LKPupilActivityModel.OfferDate.HasValue Then Return LKPupilActivityModel.OfferDate Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property OfferDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("OfferDate", strFormatted) Then
                ' Without this check a missing OfferDate would still format to an empty string;
                ' the check just skips the call.
                If OfferDate.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", OfferDate)
                End If
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property OfferDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("OfferDate", strLabel) Then
                Return XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not OfferDate.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional date with the same placeholder, formatting and visibility rules as OfferDate.
    ''' </summary>
    Public ReadOnly Property InviteDate As Date? Implements ILKPupilActivityViewModel.InviteDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "01-Jan-2000" Else If LKPupilActivityModel.InviteDate.HasValue Then Return LKPupilActivityModel.InviteDate Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property InviteDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("InviteDate", strFormatted) Then
                If InviteDate.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", InviteDate)
                End If
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property InviteDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("InviteDate", strLabel) Then
                Return XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property InviteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not InviteDate.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Optional date paired with ChangeRequestInfo below. The two are read independently, so either
    ''' can be set without the other.
    ''' </summary>
    Public ReadOnly Property ChangeRequestDate As Date? Implements ILKPupilActivityViewModel.ChangeRequestDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "01-Jan-2000" Else If LKPupilActivityModel.ChangeRequestDate.HasValue Then Return LKPupilActivityModel.ChangeRequestDate Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("ChangeRequestDate", strFormatted) Then
                If ChangeRequestDate.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", ChangeRequestDate)
                End If
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ChangeRequestDate", strLabel) Then
                Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not ChangeRequestDate.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free text from the model, with the field-named placeholder in design mode or with no model.
    ''' </summary>
    Public ReadOnly Property ChangeRequestInfo As String Implements ILKPupilActivityViewModel.ChangeRequestInfo
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "(ChangeRequestInfo Value)" Else Return LKPupilActivityModel.ChangeRequestInfo
        End Get
    End Property
    Public ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ChangeRequestInfo", strLabel) Then
                Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing text hides the field under Notspecified.
                    If ChangeRequestInfo = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Guid like VATCode. It always has a value, so its Visible rule has nothing to
    ''' test.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid Implements ILKPupilActivityViewModel.ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKPupilActivityModel.ServiceType
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType", strLabel) Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown by default whatever the Guid holds.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Copied from the model. Design mode and the no-model case return "(FirstName Value)", which
    ''' is non-empty, so FirstName_Visible shows the placeholder.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKPupilActivityViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "(FirstName Value)" Else Return LKPupilActivityModel.FirstName
        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("FirstName", strLabel) Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the name under Notspecified.
                    If FirstName = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read exactly like FirstName, with its own field-named placeholder.
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKPupilActivityViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return "(LastName Value)" Else Return LKPupilActivityModel.LastName
        End Get
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("LastName", strLabel) Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If LastName = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The only Boolean value here. Design mode and the no-model case report False rather than a
    ''' placeholder, so design views show the unblocked state.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKPupilActivityViewModel.BlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return False Else Return LKPupilActivityModel.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("BlockAllCommunication", strLabel) Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown whether the flag is True or False, since Notspecified does not test the
                ' value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Transaction value from the model. It is one of the two inputs to Balance.
    ''' </summary>
    Public ReadOnly Property TransValue As Decimal Implements ILKPupilActivityViewModel.TransValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.TransValue
        End Get
    End Property
    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("TransValue", strFormatted) Then
                Return String.Format("{0:c}", TransValue)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property TransValue_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TransValue", strLabel) Then
                Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero transaction value hides the field under Notspecified, though Balance
                    ' can still be nonzero through PaidValue.
                    If TransValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Paid value from the model, added to TransValue in Balance.
    ''' </summary>
    Public ReadOnly Property PaidValue As Decimal Implements ILKPupilActivityViewModel.PaidValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilActivityModel Is Nothing Then Return 1 Else Return LKPupilActivityModel.PaidValue
        End Get
    End Property
    Public ReadOnly Property PaidValue_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("PaidValue", strFormatted) Then
                Return String.Format("{0:c}", PaidValue)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property PaidValue_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PaidValue", strLabel) Then
                Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero hides the field under Notspecified; any nonzero amount, positive or
                    ' negative, shows it.
                    If PaidValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Computed here, not read from the model: the sum of TransValue and PaidValue. With TransValue
    ''' 100 and PaidValue -40 the result is 60, and with PaidValue 40 it is 140, so the sign
    ''' PaidValue carries in the model decides whether payments reduce the balance. In design mode
    ''' or with no model both parts read 1, giving 2. Balance has no _Formatted, _Label or _Visible
    ''' properties.
    ''' </summary>
    Public ReadOnly Property Balance As Decimal Implements ILKPupilActivityViewModel.Balance
        Get
            Return TransValue + PaidValue
        End Get
    End Property
#End Region

#Region "Over-ridable Methods"
    ''' <summary>
    ''' Replaces the base DisplayName by calling GetDisplayName each time it is read. No value is
    ''' cached here.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property
#End Region
End Class
