' Presents one group membership record to bound views as a flat set of per-field properties. Most
' fields have three parts. A value property reads the held model through the typed
' LKGroupMemberModel property, which sits over the base's LKBaseModel slot, or returns a
' placeholder. A _Label property resolves a caption from a user label and then the language table.
' A _Visible property combines a user visibility setting with an emptiness test on the value.
' Dates, the discount and the XML text also get a _Formatted string that prefers a user format.
' Nothing is cached, and EnsureItemLoadedAsync fills the model from GroupMemberProxy only when
' none is held yet.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Wraps one group membership for display. Most fields have a value property, a _Label, a
''' _Visible and, for dates, money and XML, a _Formatted property. In design mode or with no
''' model loaded, the value properties return placeholders: Guid.Empty for Guid? fields, the
''' date parsed from "01-Jan-2000" for Date? fields, "(Name Value)" text for strings, 1 for the
''' numeric ones and False for Booleans. Because none of those placeholders is empty, every
''' _Visible rule treats an unloaded view model as holding data and shows the field under
''' Notspecified.
''' </summary>
Public Class LKGroupMemberViewModel
    Inherits LKPupilActivityViewModel
    Implements ILKGroupMemberViewModel

#Region "Base Properties - LKPupilActivityModel"


#Region "LKGroupMemberModel"

    ''' <summary>
    ''' A typed view of the base LKBaseModel. This class keeps no model field of its own, so
    ''' this property and the base always agree.
    ''' </summary>
    Public Property LKGroupMemberModel As LKGroupMemberModel Implements ILKGroupMemberViewModel.LKGroupMemberModel
        Get
            ' DirectCast passes Nothing through but throws InvalidCastException if LKBaseModel
            ' holds an object that is not an LKGroupMemberModel. Every value property below
            ' reads through this getter, so the failure would surface on the first binding.
            Return DirectCast(LKBaseModel, LKGroupMemberModel)
        End Get
        Set(value As LKGroupMemberModel)
            ' The value goes into the base class's LKBaseModel slot, and the typed getter above
            ' reads that same slot back. The parameter here is typed LKGroupMemberModel, so this
            ' setter cannot store the wrong type. The getter's cast can fail only if LKBaseModel
            ' is assigned some other way.
            LKBaseModel = value
            ' Only the LKGroupMemberModel name is raised. The value, _Formatted and _Visible
            ' properties that derive from the model get no change notification of their own
            ' from this setter.
            RaisePropertyChanged(NameOf(LKGroupMemberModel))
        End Set
    End Property

    ''' <summary>
    ''' Returns Guid.Empty rather than Nothing when there is no model, so callers cannot tell
    ''' "no model" from an all-empty ID by type alone.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' IsDesignMode is tested first, so the designer never reads the model.
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                ' The placeholder is parsed from text on every read rather than held in a field,
                ' so repeated reads build equal but separate values. The same literal is parsed in
                ' GroupID and in every Guid? property below.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads the model's own ID member with no cast to LKPupilActivityModel, unlike
                ' GroupID below. Both reads of LKGroupMemberModel in this getter go through the
                ' typed property, so each one repeats the cast from LKBaseModel.
                Return LKGroupMemberModel.ID
            End If
        End Get
    End Property

#Region "GroupMemberID"


#Region "GroupMemberID_Label"
    ''' <summary>
    ''' This class defines no GroupMemberID value property, so this _Label and the _Visible below
    ''' stand without one. The overridden ID property is the only identifier this class reads for
    ''' the membership itself.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Label As String
        Get
            ' Starts as an empty string. The Boolean that UserGetLabelDsc returns is all that
            ' decides the branch. When it is True, strReturn is returned as it stands after the
            ' call, even if it is still empty, and the language lookup is skipped.
            Dim strReturn As String = ""
            ' This is the rule every _Label property follows. A user-defined label wins.
            ' Otherwise the language string is looked up under the key, with the English text
            ' as the fallback. The key is a literal separate from the property name, so
            ' renaming the property leaves the key unchanged.
            If Not UserGetLabelDsc("GroupMemberID", strReturn) Then
                ' GetLanguageString receives the key and the English fallback. Here the fallback
                ' "Group Member ID" differs from the key only by its spaces, so a missing
                ' translation still gives a readable caption.
                strReturn = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            ' Every _Label getter returns a string built this way on each read. Nothing is stored,
            ' so a user label or translation that changes takes effect the next time a binding
            ' reads the property.
            Return strReturn
        End Get
    End Property
#End Region 'GroupMemberID_Label

#Region "GroupMemberID_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            ' This is the rule every _Visible property follows. A user setting of Hide or Show
            ' wins. Notspecified falls back to whether the field holds data, and any other
            ' enum value hides. This field, GroupID, ServiceTypeCategory, UseOfferProcess and
            ' DirectPurchase have no data test, so they are shown under Notspecified whatever
            ' their value.
            Select Case UserCodeCheckVisibility("GroupMemberID")
                ' UserCodeCheckVisibility is called once per read, and its result is compared
                ' against each case in turn. Because the setting is fetched again on every read, a
                ' changed setting appears the next time a binding asks for this property.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Show and Notspecified both return True here. Only Hide, or a setting outside
                    ' the three named values, can hide this field.
                    Return True
                Case Else
                    ' Case Else catches any enum value other than the three named, including
                    ' numbers outside the declared members. It hides the field rather than
                    ' throwing. Every _Visible getter below ends with the same fallback.
                    Return False
            End Select
        End Get
    End Property
#End Region 'GroupMemberID_Visible

#End Region 'GroupMemberID

#Region "GroupID"
#Region "GroupID_Value"

    ''' <summary>
    ''' Unlike the other identifier fields, this one is declared as plain Guid, so the interface
    ''' member has no way to report a missing group. The getter must produce a Guid in every branch,
    ''' which is why the loaded case reads .Value.
    ''' </summary>
    Public ReadOnly Property GroupID As Guid Implements ILKGroupMemberViewModel.GroupID
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                ' This is the same parsed placeholder that ID returns, so with no model loaded
                ' GroupID and ID give equal values. A caller comparing the two cannot use that
                ' equality to detect a real record.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A loaded model must carry a GroupID. .Value on an empty Guid? throws
                ' InvalidOperationException, unlike the other Guid? fields, which return
                ' Nothing. The cast makes this read GroupID as LKPupilActivityModel declares
                ' it.
                Return DirectCast(LKGroupMemberModel, LKPupilActivityModel).GroupID.Value
            End If
        End Get
    End Property
#End Region 'GroupID_Value


#Region "GroupID_Label"
    ''' <summary>
    ''' The key and the fallback differ only by a space: "GroupID" against "Group ID".
    ''' </summary>
    Public ReadOnly Property GroupID_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("GroupID", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'GroupID_Label

#Region "GroupID_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            ' GroupID has no empty state and Notspecified returns True, so this field's visibility
            ' depends only on the user setting. Even a loaded model shows it unless the setting is
            ' Hide or unrecognised.
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'GroupID_Visible

#End Region 'GroupID

#Region "Subject"
#Region "Subject_Value"

    ''' <summary>
    ''' Subject, ActivityRate and Remission are the three Guid? fields that read through a cast to
    ''' LKPupilActivityModel. The others read from LKGroupMemberModel directly. The cast makes these
    ''' three read the member as LKPupilActivityModel declares it.
    ''' </summary>
    Public ReadOnly Property Subject As Guid? Implements ILKGroupMemberViewModel.Subject
        Get
            ' In design mode or with no model this returns Guid.Empty, which has a value. Only
            ' a loaded model with no Subject yields Nothing. Every Guid? field below follows
            ' the same pattern.
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' HasValue is checked before anything is returned. The return then passes back the
                ' Nullable itself rather than its .Value, so the caller receives the same Guid?
                ' the model holds, and no exception can come from an empty field.
                If Not LKGroupMemberModel Is Nothing AndAlso DirectCast(LKGroupMemberModel, LKPupilActivityModel).Subject.HasValue Then
                    Return DirectCast(LKGroupMemberModel, LKPupilActivityModel).Subject
                End If
                ' Reached only for a loaded model whose Subject is empty. This is the one case
                ' in which Subject_Visible hides the field under Notspecified.
                Return Nothing
            End If
        End Get
    End Property
#End Region 'Subject_Value


#Region "Subject_Label"
    ''' <summary>
    ''' The key and the fallback are the same word, so a missing translation and a translated
    ''' caption may look alike in English.
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Subject", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Subject_Label

#Region "Subject_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            ' The Notspecified branch below reads the Subject property, not the model. In design
            ' mode or with no model loaded, the placeholder has a value and that branch returns
            ' True.
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Guid.Empty counts as a value and is shown. Only a missing Subject hides
                    ' it by default.
                    If Not Subject.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Subject_Visible

#End Region 'Subject

#Region "Part"
#Region "Part_Value"

    ''' <summary>
    ''' The model's string is passed through unchanged, Nothing included. Only the design-mode or
    ''' no-model branch substitutes text, and no trimming or case change happens here.
    ''' </summary>
    Public ReadOnly Property Part As String Implements ILKGroupMemberViewModel.Part
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                ' The placeholder embeds the field name in parentheses, so a designer preview
                ' shows which binding a text box carries. This string is not empty, so
                ' Part_Visible shows the field when no model is loaded.
                Return "(Part Value)"
            Else
                ' Reads LKGroupMemberModel directly with no LKPupilActivityModel cast. Any Nothing
                ' the model holds reaches the caller, and Part_Visible treats it as empty.
                Return LKGroupMemberModel.Part
            End If
        End Get
    End Property
#End Region 'Part_Value


#Region "Part_Label"
    ''' <summary>
    ''' The key and the fallback are both "Part", so the caption is the bare word unless a user
    ''' label or translation replaces it.
    ''' </summary>
    Public ReadOnly Property Part_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Part", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Part", "Part")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Part_Label

#Region "Part_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Part_Visible As Boolean
        Get
            ' The Notspecified test below reads the Part property again rather than a stored copy.
            ' The decision therefore reflects whatever model is held at the moment of the read.
            Select Case UserCodeCheckVisibility("Part")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB's = treats Nothing as equal to "", so a Part of Nothing hides as well
                    ' as an empty one. Text made only of spaces is not empty and is shown.
                    ' Every string _Visible rule below behaves the same.
                    If Part = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Part_Visible

#End Region 'Part

#Region "MemberNo"
#Region "MemberNo_Value"

    ''' <summary>
    ''' MemberNo is text, not a number. Leading zeros and any letters the model holds are kept, and
    ''' the _Visible test below compares it with "" rather than with zero.
    ''' </summary>
    Public ReadOnly Property MemberNo As String Implements ILKGroupMemberViewModel.MemberNo
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(MemberNo Value)"
            Else
                Return LKGroupMemberModel.MemberNo
            End If
        End Get
    End Property
#End Region 'MemberNo_Value


#Region "MemberNo_Label"
    Public ReadOnly Property MemberNo_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("MemberNo", strReturn) Then
                ' The fallback caption adds a space: "Member No". The key stays "MemberNo",
                ' matching the user-label and visibility keys.
                strReturn = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'MemberNo_Label

#Region "MemberNo_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property MemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A MemberNo of "0" is not equal to "" and keeps the field visible. Only text
                    ' that is empty, or Nothing, hides it.
                    If MemberNo = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'MemberNo_Visible

#End Region 'MemberNo

#Region "Notes"
#Region "Notes_Value"

    ''' <summary>
    ''' Returned whole, including any line breaks the model holds. The view decides how to wrap or
    ''' shorten it, since nothing here limits its length.
    ''' </summary>
    Public ReadOnly Property Notes As String Implements ILKGroupMemberViewModel.Notes
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(Notes Value)"
            Else
                Return LKGroupMemberModel.Notes
            End If
        End Get
    End Property
#End Region 'Notes_Value


#Region "Notes_Label"
    Public ReadOnly Property Notes_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Notes", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Notes_Label

#Region "Notes_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notes made only of a line break are not equal to "" and keep the field
                    ' visible under Notspecified.
                    If Notes = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Notes_Visible

#End Region 'Notes

#Region "LeaveRequestNotificationDate"
#Region "LeaveRequestNotificationDate_Value"

    ''' <summary>
    ''' Like every Date? field here, the value is passed through with its time of day intact. Only
    ''' the _Formatted property drops the time when it applies its pattern.
    ''' </summary>
    Public ReadOnly Property LeaveRequestNotificationDate As Date? Implements ILKGroupMemberViewModel.LeaveRequestNotificationDate
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                ' CDate parses this text with the current culture. The result reaches only the
                ' designer, or the _Formatted and _Visible properties when no model is loaded.
                Return CDate("01-Jan-2000")
            Else
                ' HasValue is tested first so that a date the model does hold is returned as the
                ' same Date?, time part included.
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.LeaveRequestNotificationDate.HasValue Then
                    Return LKGroupMemberModel.LeaveRequestNotificationDate
                End If
                ' Nothing here gives a Date? with no value, not the default Date. For that case
                ' the _Formatted property yields "" and _Visible hides the field under
                ' Notspecified.
                Return Nothing
            End If
        End Get
    End Property
#End Region 'LeaveRequestNotificationDate_Value

#Region "LeaveRequestNotificationDate_Formatted"
    ''' <summary>
    ''' This is the rule every date _Formatted property follows. A user format wins even when it
    ''' yields an empty string. Otherwise a missing date gives "", and a present one is written
    ''' as two-digit day, abbreviated month name and two-digit year.
    ''' </summary>
    Public ReadOnly Property LeaveRequestNotificationDate_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not UserGetFormattedValue("LeaveRequestNotificationDate", strReturn) Then
                ' The HasValue test reads the LeaveRequestNotificationDate property, so with no
                ' model the placeholder date counts as present and is formatted. Worked example: a
                ' model date of 5 March 2021 at 14:30 under an en-GB UI culture becomes
                ' "05-Mar-21", and the pattern drops the time.
                If LeaveRequestNotificationDate.HasValue Then
                    ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation,
                    ' so month names follow the display language rather than the regional
                    ' settings. The two-digit year drops the century.
                    strReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestNotificationDate)
                End If
            End If
            ' The result is "" only when no user format applies and the date has no value. A
            ' present date always yields at least the eight or more characters of the pattern.
            Return strReturn
        End Get
    End Property

#End Region 'LeaveRequestNotificationDate_DateValue

#Region "LeaveRequestNotificationDate_Label"
    Public ReadOnly Property LeaveRequestNotificationDate_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("LeaveRequestNotificationDate", strReturn) Then
                ' The key is LeaveRequestNotificationDate, but the fallback text is only
                ' "Notification".
                strReturn = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'LeaveRequestNotificationDate_Label

#Region "LeaveRequestNotificationDate_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property LeaveRequestNotificationDate_Visible As Boolean
        Get
            ' Only a missing date hides this field by default. A date of any value, including the
            ' placeholder and the minimum Date, shows it.
            Select Case UserCodeCheckVisibility("LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not LeaveRequestNotificationDate.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'LeaveRequestNotificationDate_Visible

#End Region 'LeaveRequestNotificationDate

#Region "AdditionalInformationXML"
#Region "AdditionalInformationXML_Value"

    ''' <summary>
    ''' The raw text comes back unaltered here. Any layout is added only by
    ''' AdditionalInformationXML_Formatted, so a binding to this property shows the string as
    ''' stored.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML As String Implements ILKGroupMemberViewModel.AdditionalInformationXML
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(AdditionalInformationXML Value)"
            Else
                ' Read directly from LKGroupMemberModel. A Nothing from the model passes through
                ' and is treated as empty by the _Visible test below.
                Return LKGroupMemberModel.AdditionalInformationXML
            End If
        End Get
    End Property
#End Region 'AdditionalInformationXML_Value

#Region "AdditionalInformationXML_Formatted"
    Public ReadOnly Property AdditionalInformationXML_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not UserGetFormattedValue("AdditionalInformationXML", strReturn) Then
                ' With no user format, the raw text goes through
                ' CoreFunctions.FormatXMLContent. In design mode or with no model, that text
                ' is the "(AdditionalInformationXML Value)" placeholder rather than XML.
                strReturn = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
            End If
            Return strReturn
        End Get
    End Property

#End Region 'AdditionalInformationXML_Formatted

#Region "AdditionalInformationXML_Label"
    Public ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("AdditionalInformationXML", strReturn) Then
                ' The key and the fallback both keep the "XML" suffix, so the default caption
                ' names the storage format of the field.
                strReturn = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'AdditionalInformationXML_Label

#Region "AdditionalInformationXML_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty XML string hides the field under Notspecified even though
                    ' AdditionalInformationXML_Formatted would still run it through
                    ' FormatXMLContent.
                    If AdditionalInformationXML = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'AdditionalInformationXML_Visible

#End Region 'AdditionalInformationXML

#Region "AuditionApplicant"
#Region "AuditionApplicant_Value"

    ''' <summary>
    ''' Read directly from LKGroupMemberModel, not through the LKPupilActivityModel cast used for
    ''' Subject. Both reads of the member in the loaded branch go to the model each time.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant As Guid? Implements ILKGroupMemberViewModel.AuditionApplicant
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.AuditionApplicant.HasValue Then
                    Return LKGroupMemberModel.AuditionApplicant
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'AuditionApplicant_Value


#Region "AuditionApplicant_Label"
    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("AuditionApplicant", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'AuditionApplicant_Label

#Region "AuditionApplicant_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            ' Visibility here follows only whether AuditionApplicant has a value, not what the
            ' value is. A loaded model with any Guid set shows the field under Notspecified.
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not AuditionApplicant.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'AuditionApplicant_Visible

#End Region 'AuditionApplicant

#Region "ActivityRate"
#Region "ActivityRate_Value"

    ''' <summary>
    ''' This is the second Guid? field read through the LKPupilActivityModel cast. The HasValue
    ''' check and the return each repeat the cast on a fresh read of the model property.
    ''' </summary>
    Public ReadOnly Property ActivityRate As Guid? Implements ILKGroupMemberViewModel.ActivityRate
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso DirectCast(LKGroupMemberModel, LKPupilActivityModel).ActivityRate.HasValue Then
                    Return DirectCast(LKGroupMemberModel, LKPupilActivityModel).ActivityRate
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'ActivityRate_Value


#Region "ActivityRate_Label"
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("ActivityRate", strReturn) Then
                ' The key is "ActivityRate" and the fallback adds a space: "Activity Rate".
                strReturn = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'ActivityRate_Label

#Region "ActivityRate_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not ActivityRate.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'ActivityRate_Visible

#End Region 'ActivityRate

#Region "Remission"
#Region "Remission_Value"

    ''' <summary>
    ''' A Guid? reference, not an amount. The RemissionAmt property near the end of the class
    ''' carries the Decimal figure and uses a different placeholder scheme. Neither property is
    ''' computed from the other here.
    ''' </summary>
    Public ReadOnly Property Remission As Guid? Implements ILKGroupMemberViewModel.Remission
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso DirectCast(LKGroupMemberModel, LKPupilActivityModel).Remission.HasValue Then
                    Return DirectCast(LKGroupMemberModel, LKPupilActivityModel).Remission
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'Remission_Value


#Region "Remission_Label"
    Public ReadOnly Property Remission_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Remission", strReturn) Then
                ' The key and the fallback are both "Remission". RemissionAmt has no label
                ' property in this class at all.
                strReturn = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Remission_Label

#Region "Remission_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Remission.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Remission_Visible

#End Region 'Remission

#Region "DiscountDsc"
#Region "DiscountDsc_Value"

    ''' <summary>
    ''' The description text that goes with the Decimal Discount below. The two are read separately
    ''' from the model, and nothing in this class checks that they agree.
    ''' </summary>
    Public ReadOnly Property DiscountDsc As String Implements ILKGroupMemberViewModel.DiscountDsc
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(DiscountDsc Value)"
            Else
                Return LKGroupMemberModel.DiscountDsc
            End If
        End Get
    End Property
#End Region 'DiscountDsc_Value


#Region "DiscountDsc_Label"
    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("DiscountDsc", strReturn) Then
                ' Shares the fallback text "Discount" with Discount_Label. Only a user label
                ' or a translation tells the two apart on screen.
                strReturn = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            ' DiscountDsc_Label and Discount_Label use different keys, so a user label or
            ' translation set for one does not change the other.
            Return strReturn
        End Get
    End Property
#End Region 'DiscountDsc_Label

#Region "DiscountDsc_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DiscountDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'DiscountDsc_Visible

#End Region 'DiscountDsc

#Region "Discount"
#Region "Discount_Value"

    ''' <summary>
    ''' Decimal, so the value keeps the model's exact precision. Only Discount_Formatted rounds it
    ''' for display.
    ''' </summary>
    Public ReadOnly Property Discount As Decimal Implements ILKGroupMemberViewModel.Discount
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                ' The placeholder 1, not 0, keeps Discount_Visible true in the designer and
                ' when no model is loaded.
                Return 1
            Else
                ' A loaded model's Discount is returned as is, negative values included. The sign
                ' reaches Discount_Formatted and Discount_Visible unchanged.
                Return LKGroupMemberModel.Discount
            End If
        End Get
    End Property
#End Region 'Discount_Value

#Region "Discount_Formatted"
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not UserGetFormattedValue("Discount", strReturn) Then
                ' With no format provider, String.Format uses CurrentCulture, unlike the
                ' dates, which use CurrentUICulture. The currency symbol and separators
                ' therefore follow the regional settings: under en-GB, 12.5 becomes "£12.50".
                ' A negative discount uses that culture's negative currency pattern.
                strReturn = String.Format("{0:c}", Discount)
            End If
            ' Worked example: in the designer or with no model, Discount is the placeholder 1, so
            ' under en-GB this returns "£1.00". A loaded discount of 0 still formats as "£0.00",
            ' even though Discount_Visible hides the field under Notspecified.
            Return strReturn
        End Get
    End Property

#End Region 'Discount_Formatted

#Region "Discount_Label"
    Public ReadOnly Property Discount_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Discount", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Discount_Label

#Region "Discount_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only exactly zero hides the field by default. Negative discounts are
                    ' shown.
                    If Discount = 0 Then
                        ' Decimal equality ignores scale, so a stored 0.00 compares equal to 0 and
                        ' reaches this return.
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Discount_Visible

#End Region 'Discount

#Region "Narrative"
#Region "Narrative_Value"

    ''' <summary>
    ''' Free text passed through untouched. A Nothing from the model is returned as Nothing, and
    ''' Narrative_Visible treats it like an empty string.
    ''' </summary>
    Public ReadOnly Property Narrative As String Implements ILKGroupMemberViewModel.Narrative
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(Narrative Value)"
            Else
                Return LKGroupMemberModel.Narrative
            End If
        End Get
    End Property
#End Region 'Narrative_Value


#Region "Narrative_Label"
    Public ReadOnly Property Narrative_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Narrative", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Narrative_Label

#Region "Narrative_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Narrative is read again here rather than reused from an earlier read, so the
                    ' test sees the model held at the moment of this read.
                    If Narrative = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Narrative_Visible

#End Region 'Narrative

#Region "Experience"
#Region "Experience_Value"

    ''' <summary>
    ''' Follows the same string pattern as Narrative. There is no trimming, so the text reaches the
    ''' view exactly as the model holds it.
    ''' </summary>
    Public ReadOnly Property Experience As String Implements ILKGroupMemberViewModel.Experience
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(Experience Value)"
            Else
                Return LKGroupMemberModel.Experience
            End If
        End Get
    End Property
#End Region 'Experience_Value


#Region "Experience_Label"
    Public ReadOnly Property Experience_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Experience", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Experience_Label

#Region "Experience_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty Experience hides the field under Notspecified. A user setting of
                    ' Show still displays it, with whatever the value property returns.
                    If Experience = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Experience_Visible

#End Region 'Experience

#Region "Reason"
#Region "Reason_Value"

    ''' <summary>
    ''' Reason is returned exactly as the model holds it. Its placeholder "(Reason Value)" is not
    ''' empty, so Reason_Visible shows the field when no model is loaded.
    ''' </summary>
    Public ReadOnly Property Reason As String Implements ILKGroupMemberViewModel.Reason
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(Reason Value)"
            Else
                Return LKGroupMemberModel.Reason
            End If
        End Get
    End Property
#End Region 'Reason_Value


#Region "Reason_Label"
    Public ReadOnly Property Reason_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Reason", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Reason_Label

#Region "Reason_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Reason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reason = "" uses VB string comparison, so Nothing and "" both reach the hide
                    ' branch.
                    If Reason = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Reason_Visible

#End Region 'Reason

#Region "InviteAuditionSent"
#Region "InviteAuditionSent_Value"

    ''' <summary>
    ''' Stored as Date?, so its _Visible test is HasValue. Any time of day the model holds is
    ''' dropped by InviteAuditionSent_Formatted.
    ''' </summary>
    Public ReadOnly Property InviteAuditionSent As Date? Implements ILKGroupMemberViewModel.InviteAuditionSent
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.InviteAuditionSent.HasValue Then
                    Return LKGroupMemberModel.InviteAuditionSent
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'InviteAuditionSent_Value

#Region "InviteAuditionSent_Formatted"
    Public ReadOnly Property InviteAuditionSent_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not UserGetFormattedValue("InviteAuditionSent", strReturn) Then
                ' Each read of InviteAuditionSent in this getter goes back to the model. The
                ' HasValue test and the value passed to String.Format therefore come from two
                ' separate reads of the same property.
                If InviteAuditionSent.HasValue Then
                    strReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteAuditionSent)
                End If
            End If
            Return strReturn
        End Get
    End Property

#End Region 'InviteAuditionSent_DateValue

#Region "InviteAuditionSent_Label"
    Public ReadOnly Property InviteAuditionSent_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("InviteAuditionSent", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'InviteAuditionSent_Label

#Region "InviteAuditionSent_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property InviteAuditionSent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not InviteAuditionSent.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'InviteAuditionSent_Visible

#End Region 'InviteAuditionSent

#Region "InviteAuditionApplicant"
#Region "InviteAuditionApplicant_Value"

    ''' <summary>
    ''' Read directly from LKGroupMemberModel. It is independent of AuditionApplicant above, so
    ''' either may have a value without the other.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant As Guid? Implements ILKGroupMemberViewModel.InviteAuditionApplicant
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.InviteAuditionApplicant.HasValue Then
                    Return LKGroupMemberModel.InviteAuditionApplicant
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'InviteAuditionApplicant_Value


#Region "InviteAuditionApplicant_Label"
    Public ReadOnly Property InviteAuditionApplicant_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'InviteAuditionApplicant_Label

#Region "InviteAuditionApplicant_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property InviteAuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not InviteAuditionApplicant.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'InviteAuditionApplicant_Visible

#End Region 'InviteAuditionApplicant

#Region "AuditionApprovedDate"
#Region "AuditionApprovedDate_Value"

    ''' <summary>
    ''' With no model loaded, the placeholder date comes from CDate, parsed with the current
    ''' culture. It is the same placeholder every Date? field in this class uses.
    ''' </summary>
    Public ReadOnly Property AuditionApprovedDate As Date? Implements ILKGroupMemberViewModel.AuditionApprovedDate
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.AuditionApprovedDate.HasValue Then
                    Return LKGroupMemberModel.AuditionApprovedDate
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'AuditionApprovedDate_Value

#Region "AuditionApprovedDate_Formatted"
    Public ReadOnly Property AuditionApprovedDate_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not UserGetFormattedValue("AuditionApprovedDate", strReturn) Then
                If AuditionApprovedDate.HasValue Then
                    ' Worked example: with no model, where the current culture reads the
                    ' placeholder text as 1 January 2000, an en-GB UI culture formats it as
                    ' "01-Jan-00".
                    strReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApprovedDate)
                End If
            End If
            Return strReturn
        End Get
    End Property

#End Region 'AuditionApprovedDate_DateValue

#Region "AuditionApprovedDate_Label"
    Public ReadOnly Property AuditionApprovedDate_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("AuditionApprovedDate", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'AuditionApprovedDate_Label

#Region "AuditionApprovedDate_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property AuditionApprovedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApprovedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not AuditionApprovedDate.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'AuditionApprovedDate_Visible

#End Region 'AuditionApprovedDate

#Region "Tags"
#Region "Tags_Value"

    ''' <summary>
    ''' Returned as one string. This class does no splitting into separate tags, so any separator
    ''' inside the text is left for the view.
    ''' </summary>
    Public ReadOnly Property Tags As String Implements ILKGroupMemberViewModel.Tags
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(Tags Value)"
            Else
                Return LKGroupMemberModel.Tags
            End If
        End Get
    End Property
#End Region 'Tags_Value


#Region "Tags_Label"
    Public ReadOnly Property Tags_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Tags", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Tags_Label

#Region "Tags_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty Tags string hides the field under Notspecified. A string holding
                    ' only a separator character still counts as present.
                    If Tags = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Tags_Visible

#End Region 'Tags

#Region "AcademicYear"
#Region "AcademicYear_Value"

    ''' <summary>
    ''' A Guid? reference, not a year number. This class offers no description or formatted form for
    ''' it, so a view showing it gets only the Guid.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid? Implements ILKGroupMemberViewModel.AcademicYear
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.AcademicYear.HasValue Then
                    Return LKGroupMemberModel.AcademicYear
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'AcademicYear_Value


#Region "AcademicYear_Label"
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("AcademicYear", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'AcademicYear_Label

#Region "AcademicYear_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not AcademicYear.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'AcademicYear_Visible

#End Region 'AcademicYear

#Region "Term1InvoiceLineID"
#Region "Term1InvoiceLineID_Value"

    ''' <summary>
    ''' First of six parallel term invoice-line references, Term1 to Term6. Each is read, labelled
    ''' and shown on its own, so a missing earlier term does not affect the visibility of a later
    ''' one.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID As Guid? Implements ILKGroupMemberViewModel.Term1InvoiceLineID
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.Term1InvoiceLineID.HasValue Then
                    Return LKGroupMemberModel.Term1InvoiceLineID
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'Term1InvoiceLineID_Value


#Region "Term1InvoiceLineID_Label"
    Public ReadOnly Property Term1InvoiceLineID_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID", strReturn) Then
                ' The fallback text spells the term number as a separate word: "Term 1 Invoice
                ' Line ID". The key keeps no spaces.
                strReturn = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Term1InvoiceLineID_Label

#Region "Term1InvoiceLineID_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hides only when this one term has no invoice line. The other five terms are
                    ' tested by their own _Visible properties.
                    If Not Term1InvoiceLineID.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Term1InvoiceLineID_Visible

#End Region 'Term1InvoiceLineID

#Region "Term2InvoiceLineID"
#Region "Term2InvoiceLineID_Value"

    ''' <summary>
    ''' Same shape as Term1InvoiceLineID; only the model member and the key strings differ. Any
    ''' change to one term's rule has to be repeated in all six for them to stay alike.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID As Guid? Implements ILKGroupMemberViewModel.Term2InvoiceLineID
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.Term2InvoiceLineID.HasValue Then
                    Return LKGroupMemberModel.Term2InvoiceLineID
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'Term2InvoiceLineID_Value


#Region "Term2InvoiceLineID_Label"
    Public ReadOnly Property Term2InvoiceLineID_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Term2InvoiceLineID_Label

#Region "Term2InvoiceLineID_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Term2InvoiceLineID.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Term2InvoiceLineID_Visible

#End Region 'Term2InvoiceLineID

#Region "Term3InvoiceLineID"
#Region "Term3InvoiceLineID_Value"

    ''' <summary>
    ''' Third term reference, read from LKGroupMemberModel.Term3InvoiceLineID with the same HasValue
    ''' step as the others.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID As Guid? Implements ILKGroupMemberViewModel.Term3InvoiceLineID
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.Term3InvoiceLineID.HasValue Then
                    Return LKGroupMemberModel.Term3InvoiceLineID
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'Term3InvoiceLineID_Value


#Region "Term3InvoiceLineID_Label"
    Public ReadOnly Property Term3InvoiceLineID_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Term3InvoiceLineID_Label

#Region "Term3InvoiceLineID_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Term3InvoiceLineID.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Term3InvoiceLineID_Visible

#End Region 'Term3InvoiceLineID

#Region "Term4InvoiceLineID"
#Region "Term4InvoiceLineID_Value"

    ''' <summary>
    ''' Fourth term reference. Its label key and visibility key are both "Term4InvoiceLineID".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID As Guid? Implements ILKGroupMemberViewModel.Term4InvoiceLineID
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.Term4InvoiceLineID.HasValue Then
                    Return LKGroupMemberModel.Term4InvoiceLineID
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'Term4InvoiceLineID_Value


#Region "Term4InvoiceLineID_Label"
    Public ReadOnly Property Term4InvoiceLineID_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Term4InvoiceLineID_Label

#Region "Term4InvoiceLineID_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Term4InvoiceLineID.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Term4InvoiceLineID_Visible

#End Region 'Term4InvoiceLineID

#Region "Term5InvoiceLineID"
#Region "Term5InvoiceLineID_Value"

    ''' <summary>
    ''' Fifth term reference. The placeholder is the same parsed literal as the other terms, so with
    ''' no model all six return equal values.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID As Guid? Implements ILKGroupMemberViewModel.Term5InvoiceLineID
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.Term5InvoiceLineID.HasValue Then
                    Return LKGroupMemberModel.Term5InvoiceLineID
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'Term5InvoiceLineID_Value


#Region "Term5InvoiceLineID_Label"
    Public ReadOnly Property Term5InvoiceLineID_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Term5InvoiceLineID_Label

#Region "Term5InvoiceLineID_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Term5InvoiceLineID.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Term5InvoiceLineID_Visible

#End Region 'Term5InvoiceLineID

#Region "Term6InvoiceLineID"
#Region "Term6InvoiceLineID_Value"

    ''' <summary>
    ''' Sixth and last term reference. No term beyond this one exists in this class or in the
    ''' interface members it implements.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID As Guid? Implements ILKGroupMemberViewModel.Term6InvoiceLineID
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.Term6InvoiceLineID.HasValue Then
                    Return LKGroupMemberModel.Term6InvoiceLineID
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'Term6InvoiceLineID_Value


#Region "Term6InvoiceLineID_Label"
    Public ReadOnly Property Term6InvoiceLineID_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Term6InvoiceLineID_Label

#Region "Term6InvoiceLineID_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Term6InvoiceLineID.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Term6InvoiceLineID_Visible

#End Region 'Term6InvoiceLineID

#Region "GroupDsc"
#Region "GroupDsc_Value"

    ''' <summary>
    ''' The group's description as the model carries it. It is not looked up from GroupID here, so
    ''' the two can disagree if the model's fields do.
    ''' </summary>
    Public ReadOnly Property GroupDsc As String Implements ILKGroupMemberViewModel.GroupDsc
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(GroupDsc Value)"
            Else
                Return LKGroupMemberModel.GroupDsc
            End If
        End Get
    End Property
#End Region 'GroupDsc_Value


#Region "GroupDsc_Label"
    Public ReadOnly Property GroupDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("GroupDsc", strReturn) Then
                ' The fallback caption is just "Group", shorter than the key "GroupDsc".
                strReturn = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'GroupDsc_Label

#Region "GroupDsc_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If GroupDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'GroupDsc_Visible

#End Region 'GroupDsc

#Region "ServiceTypeDsc"
#Region "ServiceTypeDsc_Value"

    ''' <summary>
    ''' The service type's description text, passed through unchanged. ServiceTypeCategory below is
    ''' a separate Byte read on its own.
    ''' </summary>
    Public ReadOnly Property ServiceTypeDsc As String Implements ILKGroupMemberViewModel.ServiceTypeDsc
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(ServiceTypeDsc Value)"
            Else
                Return LKGroupMemberModel.ServiceTypeDsc
            End If
        End Get
    End Property
#End Region 'ServiceTypeDsc_Value


#Region "ServiceTypeDsc_Label"
    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("ServiceTypeDsc", strReturn) Then
                ' The fallback drops the "Dsc" suffix and adds a space: "Service Type".
                strReturn = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'ServiceTypeDsc_Label

#Region "ServiceTypeDsc_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ServiceTypeDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'ServiceTypeDsc_Visible

#End Region 'ServiceTypeDsc

#Region "ServiceTypeCategory"
#Region "ServiceTypeCategory_Value"

    ''' <summary>
    ''' A Byte, so the value is always within 0 to 255 and cannot be missing.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKGroupMemberViewModel.ServiceTypeCategory
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                ' As with Discount, the placeholder 1 stands in for a loaded value.
                Return 1
            Else
                ' Returned as the raw Byte. This class maps no category number to text.
                Return LKGroupMemberModel.ServiceTypeCategory
            End If
        End Get
    End Property
#End Region 'ServiceTypeCategory_Value


#Region "ServiceTypeCategory_Label"
    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'ServiceTypeCategory_Label

#Region "ServiceTypeCategory_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Byte always has a value, so there is no empty test here, and category
                    ' 0 is shown.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'ServiceTypeCategory_Visible

#End Region 'ServiceTypeCategory

#Region "UseOfferProcess"
#Region "UseOfferProcess_Value"

    ''' <summary>
    ''' The placeholder False is the same as a loaded False. The designer and an unloaded view model
    ''' therefore cannot be told apart from a loaded model with the flag off.
    ''' </summary>
    Public ReadOnly Property UseOfferProcess As Boolean Implements ILKGroupMemberViewModel.UseOfferProcess
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                ' This is one of the two placeholders in the older block that matches a possible
                ' real value. The others use a marker string, a parsed date, a parsed Guid or the
                ' number 1.
                Return False
            Else
                Return LKGroupMemberModel.UseOfferProcess
            End If
        End Get
    End Property
#End Region 'UseOfferProcess_Value


#Region "UseOfferProcess_Label"
    Public ReadOnly Property UseOfferProcess_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("UseOfferProcess", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'UseOfferProcess_Label

#Region "UseOfferProcess_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state, so False is shown just like True.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'UseOfferProcess_Visible

#End Region 'UseOfferProcess

#Region "InvoiceFrequency"
#Region "InvoiceFrequency_Value"

    ''' <summary>
    ''' Text, not an enum. The _Visible test below hides the field only when the text is empty,
    ''' whatever value it spells.
    ''' </summary>
    Public ReadOnly Property InvoiceFrequency As String Implements ILKGroupMemberViewModel.InvoiceFrequency
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(InvoiceFrequency Value)"
            Else
                Return LKGroupMemberModel.InvoiceFrequency
            End If
        End Get
    End Property
#End Region 'InvoiceFrequency_Value


#Region "InvoiceFrequency_Label"
    Public ReadOnly Property InvoiceFrequency_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("InvoiceFrequency", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'InvoiceFrequency_Label

#Region "InvoiceFrequency_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Compared with "" using VB string rules, so Nothing also hides the field. A
                    ' frequency of "0" is text and shows.
                    If InvoiceFrequency = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'InvoiceFrequency_Visible

#End Region 'InvoiceFrequency

#Region "DirectPurchase"
#Region "DirectPurchase_Value"

    ''' <summary>
    ''' Boolean read straight from the model with False as the placeholder, matching
    ''' UseOfferProcess.
    ''' </summary>
    Public ReadOnly Property DirectPurchase As Boolean Implements ILKGroupMemberViewModel.DirectPurchase
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return False
            Else
                Return LKGroupMemberModel.DirectPurchase
            End If
        End Get
    End Property
#End Region 'DirectPurchase_Value


#Region "DirectPurchase_Label"
    Public ReadOnly Property DirectPurchase_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("DirectPurchase", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'DirectPurchase_Label

#Region "DirectPurchase_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with UseOfferProcess, False does not hide the field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'DirectPurchase_Visible

#End Region 'DirectPurchase

#Region "ProgressedFrom"
#Region "ProgressedFrom_Value"

    ''' <summary>
    ''' Paired with ProgressedTo. Each is read and shown on its own, so one may have a value without
    ''' the other.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom As Guid? Implements ILKGroupMemberViewModel.ProgressedFrom
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.ProgressedFrom.HasValue Then
                    Return LKGroupMemberModel.ProgressedFrom
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'ProgressedFrom_Value


#Region "ProgressedFrom_Label"
    Public ReadOnly Property ProgressedFrom_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("ProgressedFrom", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'ProgressedFrom_Label

#Region "ProgressedFrom_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not ProgressedFrom.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'ProgressedFrom_Visible

#End Region 'ProgressedFrom

#Region "ProgressedTo"
#Region "ProgressedTo_Value"

    ''' <summary>
    ''' Read directly from LKGroupMemberModel. Its visibility depends on HasValue alone, not on
    ''' ProgressedFrom.
    ''' </summary>
    Public ReadOnly Property ProgressedTo As Guid? Implements ILKGroupMemberViewModel.ProgressedTo
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.ProgressedTo.HasValue Then
                    Return LKGroupMemberModel.ProgressedTo
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'ProgressedTo_Value


#Region "ProgressedTo_Label"
    Public ReadOnly Property ProgressedTo_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("ProgressedTo", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'ProgressedTo_Label

#Region "ProgressedTo_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not ProgressedTo.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'ProgressedTo_Visible

#End Region 'ProgressedTo

#Region "ProgressedNotification"
#Region "ProgressedNotification_Value"

    ''' <summary>
    ''' The progression date follows the Date? pattern: placeholder in design mode or with no model,
    ''' Nothing when a loaded model has no date.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification As Date? Implements ILKGroupMemberViewModel.ProgressedNotification
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.ProgressedNotification.HasValue Then
                    Return LKGroupMemberModel.ProgressedNotification
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'ProgressedNotification_Value

#Region "ProgressedNotification_Formatted"
    Public ReadOnly Property ProgressedNotification_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not UserGetFormattedValue("ProgressedNotification", strReturn) Then
                If ProgressedNotification.HasValue Then
                    ' The "dd-MMM-yy" pattern keeps only two year digits. Dates a century apart,
                    ' such as 2000 and 2100, format the same, as "01-Jan-00" under en-GB.
                    strReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedNotification)
                End If
            End If
            Return strReturn
        End Get
    End Property

#End Region 'ProgressedNotification_DateValue

#Region "ProgressedNotification_Label"
    Public ReadOnly Property ProgressedNotification_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("ProgressedNotification", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'ProgressedNotification_Label

#Region "ProgressedNotification_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not ProgressedNotification.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'ProgressedNotification_Visible

#End Region 'ProgressedNotification

#Region "TransferedFrom"
#Region "TransferedFrom_Value"

    ''' <summary>
    ''' The model member, the interface member, the label key and the visibility key all use the
    ''' spelling TransferedFrom. Renaming it means changing all four together.
    ''' </summary>
    Public ReadOnly Property TransferedFrom As Guid? Implements ILKGroupMemberViewModel.TransferedFrom
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.TransferedFrom.HasValue Then
                    Return LKGroupMemberModel.TransferedFrom
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'TransferedFrom_Value


#Region "TransferedFrom_Label"
    Public ReadOnly Property TransferedFrom_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TransferedFrom", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'TransferedFrom_Label

#Region "TransferedFrom_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not TransferedFrom.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'TransferedFrom_Visible

#End Region 'TransferedFrom

#Region "TransferedTo"
#Region "TransferedTo_Value"

    ''' <summary>
    ''' Paired with TransferedFrom. Neither is checked against the other, and each is shown or
    ''' hidden by its own HasValue test.
    ''' </summary>
    Public ReadOnly Property TransferedTo As Guid? Implements ILKGroupMemberViewModel.TransferedTo
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.TransferedTo.HasValue Then
                    Return LKGroupMemberModel.TransferedTo
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'TransferedTo_Value


#Region "TransferedTo_Label"
    Public ReadOnly Property TransferedTo_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TransferedTo", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'TransferedTo_Label

#Region "TransferedTo_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property TransferedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not TransferedTo.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'TransferedTo_Visible

#End Region 'TransferedTo

#Region "LedgerCode"
#Region "LedgerCode_Value"

    ''' <summary>
    ''' The first of three ledger properties: a Guid? reference, its description and its reference
    ''' text. The three are read separately from the model.
    ''' </summary>
    Public ReadOnly Property LedgerCode As Guid? Implements ILKGroupMemberViewModel.LedgerCode
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.LedgerCode.HasValue Then
                    Return LKGroupMemberModel.LedgerCode
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'LedgerCode_Value


#Region "LedgerCode_Label"
    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("LedgerCode", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'LedgerCode_Label

#Region "LedgerCode_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not LedgerCode.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'LedgerCode_Visible

#End Region 'LedgerCode

#Region "LedgerCodeDsc"
#Region "LedgerCodeDsc_Value"

    ''' <summary>
    ''' Description text for the ledger code. It is read from the model rather than looked up from
    ''' LedgerCode, so an unset LedgerCode does not force this to be empty.
    ''' </summary>
    Public ReadOnly Property LedgerCodeDsc As String Implements ILKGroupMemberViewModel.LedgerCodeDsc
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(LedgerCodeDsc Value)"
            Else
                Return LKGroupMemberModel.LedgerCodeDsc
            End If
        End Get
    End Property
#End Region 'LedgerCodeDsc_Value


#Region "LedgerCodeDsc_Label"
    Public ReadOnly Property LedgerCodeDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("LedgerCodeDsc", strReturn) Then
                ' Shares the fallback text "Ledger Code" with LedgerCode_Label. Only a user
                ' label or a translation tells the Guid field and its description apart on
                ' screen.
                strReturn = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'LedgerCodeDsc_Label

#Region "LedgerCodeDsc_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property LedgerCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If LedgerCodeDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'LedgerCodeDsc_Visible

#End Region 'LedgerCodeDsc

#Region "LedgerCodeRef"
#Region "LedgerCodeRef_Value"

    ''' <summary>
    ''' Reference text for the ledger code. Its fallback caption "Ledger Code Ref" is the only one
    ''' of the three ledger captions that is distinct.
    ''' </summary>
    Public ReadOnly Property LedgerCodeRef As String Implements ILKGroupMemberViewModel.LedgerCodeRef
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return "(LedgerCodeRef Value)"
            Else
                Return LKGroupMemberModel.LedgerCodeRef
            End If
        End Get
    End Property
#End Region 'LedgerCodeRef_Value


#Region "LedgerCodeRef_Label"
    Public ReadOnly Property LedgerCodeRef_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("LedgerCodeRef", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'LedgerCodeRef_Label

#Region "LedgerCodeRef_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If LedgerCodeRef = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'LedgerCodeRef_Visible

#End Region 'LedgerCodeRef

#Region "Area"
#Region "Area_Value"

    ''' <summary>
    ''' Read directly from LKGroupMemberModel. Like the other Guid? fields, only a loaded model
    ''' without an Area yields Nothing.
    ''' </summary>
    Public ReadOnly Property Area As Guid? Implements ILKGroupMemberViewModel.Area
        Get
            If IsDesignMode OrElse LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKGroupMemberModel Is Nothing AndAlso LKGroupMemberModel.Area.HasValue Then
                    Return LKGroupMemberModel.Area
                End If
                Return Nothing
            End If
        End Get
    End Property
#End Region 'Area_Value


#Region "Area_Label"
    Public ReadOnly Property Area_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("Area", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return strReturn
        End Get
    End Property
#End Region 'Area_Label

#Region "Area_Visible"
    'Set the base visibility to honour LKViewModels settings
    Public ReadOnly Property Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reads Area again rather than reusing a stored result. With no model, the
                    ' placeholder has a value and the field shows.
                    If Not Area.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Area_Visible

#End Region 'Area

#End Region 'LKGroupMemberModel


    ''' <summary>
    ''' FirstName and LastName come from the base class. This override is what the base uses
    ''' when it asks for a display name.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        ' & treats Nothing as "", so a missing FirstName or LastName leaves a single leading
        ' or trailing space rather than failing. Two missing names give a lone space.
        Return FirstName & " " & LastName
    End Function

#End Region 'LKPupilActivityModel

    ''' <summary>
    ''' Fetches the membership record only when none is held yet. Any model already present ends
    ''' the call at once, whatever its ID, because the ID argument is never compared with it. To
    ''' show a different membership, set LKGroupMemberModel to Nothing first.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
        ' The early return builds a new default reply and makes no server call.
        If LKGroupMemberModel IsNot Nothing Then
            ' A held model means nothing is fetched. The reply built here carries no information
            ' about the held model, so a caller cannot learn from it which ID is loaded.
            Return New ServerReplyContext
        End If

        ' A new proxy is created on each call and none is kept in a field, so each fetch is
        ' independent of earlier ones.
        Dim objProxy As New GroupMemberProxy
        ' Typed on LKGroupMemberModel, so objReply.Model can be assigned below with no cast.
        Dim objReply As ServerLKModelReplyContext(Of LKGroupMemberModel)

        ' ID here is the parameter, which shadows the ID property inside this function. Two
        ' calls that overlap both reach this fetch, and whichever finishes last sets the
        ' model.
        objReply = Await objProxy.GroupMemberLookupItemAsync(ID)
        ' On failure the model stays as it was (Nothing), so the value properties keep
        ' returning placeholders. The caller gets the server reply converted to the plain
        ' reply type.
        If Not objReply.Success Then
            ' The model stays Nothing after a failure, so the next call with any ID tries the
            ' server again. objReply is read without a Nothing check, so a Nothing reply would
            ' throw NullReferenceException at the Success test.
            Return objReply.ToServerReplyContext
        End If

        ' Assigning through the property rather than LKBaseModel is what raises
        ' PropertyChanged for LKGroupMemberModel.
        LKGroupMemberModel = objReply.Model
        ' Reached on success even when objReply.Model is Nothing, in which case the model stays
        ' unset and the next call fetches again. With no ConfigureAwait(False) on the Await, this
        ' code resumes on the caller's synchronization context when one exists. The reply is built
        ' the same way as in the early return.
        Return New ServerReplyContext
    End Function

    ' The membership's amounts as the lookup model carries them; the progressed-from groups read them.
    Public ReadOnly Property Subsidy As Guid?
        Get
            ' These amount properties test Bootstrapper.IsDesignMode rather than the IsDesignMode
            ' used above, and fall back to empty values: Nothing here, 0 or "" below. With no
            ' model, Subsidy has no value, unlike the Guid? fields above. None of them has a
            ' _Label, _Visible or _Formatted partner.
            If Bootstrapper.IsDesignMode = True OrElse LKGroupMemberModel Is Nothing Then Return Nothing
            ' The model's Guid? is returned as it is, with no HasValue step. A value and a missing
            ' value both pass straight through.
            Return LKGroupMemberModel.Subsidy
        End Get
    End Property
    ''' <summary>
    ''' The Decimal remission amount. The Remission property above is a separate Guid?, and this
    ''' class computes neither from the other.
    ''' </summary>
    Public ReadOnly Property RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKGroupMemberModel Is Nothing Then Return 0
            Return LKGroupMemberModel.RemissionAmt
        End Get
    End Property
    ''' <summary>
    ''' Decimal like RemissionAmt, with 0 when no model is loaded. It is read independently of the
    ''' Subsidy reference above.
    ''' </summary>
    Public ReadOnly Property SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKGroupMemberModel Is Nothing Then Return 0
            Return LKGroupMemberModel.SubsidyAmt
        End Get
    End Property
    ''' <summary>
    ''' Returns "" rather than Nothing in design mode or with no model, so a caller's string
    ''' comparison sees an empty string there. A loaded model's Nothing still passes through.
    ''' </summary>
    Public ReadOnly Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKGroupMemberModel Is Nothing Then Return ""
            Return LKGroupMemberModel.MultiDiscountType
        End Get
    End Property
    ''' <summary>
    ''' A Single, unlike the Decimal amounts, and the literal 0 is widened to Single. A Single keeps
    ''' about seven significant digits, so a figure such as 0.1 is held as the nearest binary
    ''' fraction rather than exactly.
    ''' </summary>
    Public ReadOnly Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKGroupMemberModel Is Nothing Then Return 0
            Return LKGroupMemberModel.MultiDiscountValue
        End Get
    End Property
    ''' <summary>
    ''' Sits beside MultiDiscountType and MultiDiscountValue, but this class does not combine them.
    ''' MultiDiscount is whatever Decimal the model holds, not a value worked out from the other
    ''' two.
    ''' </summary>
    Public ReadOnly Property MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKGroupMemberModel Is Nothing Then Return 0
            Return LKGroupMemberModel.MultiDiscount
        End Get
    End Property
    ''' <summary>
    ''' Same shape as MultiDiscountType: "" when no model is loaded, otherwise the model's text
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKGroupMemberModel Is Nothing Then Return ""
            Return LKGroupMemberModel.SiblingDiscountType
        End Get
    End Property
    ''' <summary>
    ''' A Single like MultiDiscountValue, with 0 as the fallback, so an unloaded view model and a
    ''' loaded zero look the same.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKGroupMemberModel Is Nothing Then Return 0
            Return LKGroupMemberModel.SiblingDiscountValue
        End Get
    End Property
    ''' <summary>
    ''' Decimal, read straight from the model. Like MultiDiscount, it is not derived here from
    ''' SiblingDiscountType or SiblingDiscountValue.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKGroupMemberModel Is Nothing Then Return 0
            Return LKGroupMemberModel.SiblingDiscount
        End Get
    End Property

End Class
