' Extends StudyViewModel with hand-written members: read-only projections of the selected service
' type and VAT code lookups, each paired with a label and a visibility rule, plus the study's
' member grid, charts, date bounds and the collections that the activity-service interfaces
' require. Every _Visible property first asks UserCodeCheckVisibility, which in this class answers
' only for ActivityCancelReason, so for the fields here the ViewMode fallback inside each property
' decides. InitialiseViewModel creates the nested collections before the base initialisation runs.
' ViewModeChanged then pushes each new mode into the member collection, and PropertyModified keeps
' StartDate, EndDate and their bounds in step with the chosen academic year. FilterOn and the
' toolbar filter tools all read the same StudyMemberViewModelCollection, so they report off or
' hidden until that collection exists.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' This partial class allows any additional code to be added that might not ordinarily be generated 
''' </summary>
Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "REGION: CONSTRUCTION"

#End Region

#Region "REGION: TORTENIX GENERIC PROPERTIES"

    'CODE TABLE PROPERTIES

#Region "Code Table Properties"

    ''' <summary>
    ''' Maps the CheckVisibilityEnum answer straight to a Boolean with no ViewMode step: Hide gives
    ''' False, Show and Notspecified give True, and any other value gives False.
    ''' UserCodeCheckVisibility below returns Notspecified for this name, so with that override in
    ''' place the property reads True in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible() As Boolean

        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
#Region "ServiceType.RequestChangeInfoText"

    ''' <summary>
    ''' Reads through ServiceType_ServiceTypeLK, the lookup entry for the study's service type. It
    ''' yields Nothing when no entry is resolved. At design time it returns a fixed string without
    ''' touching the lookup, so designers can render without data.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RequestChangeInfoText Value)"
            Else
                ' Guarding the lookup first keeps the member access on the next line from throwing
                ' when the study has no service type.
                If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return ServiceType_ServiceTypeLK.RequestChangeInfoText
            End If

        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets first say: when it returns True, its UserLabel output is the caption.
    ''' Otherwise the caption comes from the language table under the key RequestChangeInfoText,
    ''' with the English text passed as the second argument. Every other _Label property in this
    ''' region uses the same two-step order with its own key.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_RequestChangeInfoText", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility are final. Notspecified falls through to the
    ''' ViewMode test, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        ' In ViewMode an empty text hides the field. VB string equality treats
                        ' Nothing as equal to "", so a missing service type lookup hides it as
                        ' well. ReadOnlyMode is matched by the next Case and always shows.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ServiceType_RequestChangeInfoText = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            ' Debug.Assert only reports in debug builds; in every build an
                            ' unrecognised mode still shows the field.
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType.SendServiceRequestAndChangeEmail"
    ''' <summary>
    ''' Boolean projections of the lookup return False both at design time and when
    ''' ServiceType_ServiceTypeLK is Nothing. A missing lookup therefore reads the same as an
    ''' unticked flag.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return ServiceType_ServiceTypeLK.SendServiceRequestAndChangeEmail
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean flags have no value test in ViewMode, unlike the text, date and key fields. Once
    ''' UserCodeCheckVisibility returns Notspecified, every listed mode shows the flag, including
    ''' when its value is False.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        ' ViewMode and ReadOnlyMode share one branch here because there is no
                        ' empty-value check for a Boolean.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                ' Reached only for CheckVisibilityEnum values other than Hide, Show and
                ' Notspecified.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType.AllowRequestWithdrawal"
    ''' <summary>
    ''' Follows the same null-to-False rule as SendServiceRequestAndChangeEmail. A False here cannot
    ''' be told apart from a study with no resolved service type.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return ServiceType_ServiceTypeLK.AllowRequestWithdrawal
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same decision order as the other flag visibilities: UserCodeCheckVisibility
    ''' first, then every known ViewMode shows.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType.AllowRequestModification"
    ''' <summary>
    ''' Read from the resolved service type entry; False when that entry is Nothing or at design
    ''' time.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property ServiceType_AllowRequestModification() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return ServiceType_ServiceTypeLK.AllowRequestModification
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestModification_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_AllowRequestModification", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility never depends on the flag's own value, so a False permission is still displayed.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestModification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestModification")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType.SLABased"
    ''' <summary>
    ''' Read from the resolved service type entry, with False for a missing entry or design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return ServiceType_ServiceTypeLK.SLABased
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label() As String
        Get
            Dim UserLabel As String = ""
            ' The fallback caption is the key text itself, with no spacing added.
            If UserGetLabelDsc("ServiceType_SLABased", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same two-stage rule as the other flags: an explicit Hide or Show wins, otherwise every known
    ''' view mode shows the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType.Area"
    ''' <summary>
    ''' A nullable Guid that is Nothing when no lookup entry exists or when the entry's own Area is
    ''' Nothing. ServiceType_Area_Visible relies on that Nothing to hide the field in ViewMode.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return ServiceType_ServiceTypeLK.Area
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_Area", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Visible() As Boolean
        Get
            ' Visibility is decided the same way as for the text fields, but the ViewMode
            ' emptiness test is a Nothing check on the nullable Guid.
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        ' In ViewMode a missing Area hides the field, whether the lookup entry is
                        ' absent or its Area is unset. ReadOnlyMode goes to the following Case and
                        ' always shows.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ServiceType_Area Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType.InvoiceFrom"
    ''' <summary>
    ''' A nullable date, Nothing when the service type entry is missing or has no InvoiceFrom value.
    ''' The design-time branch converts a literal string to Date rather than reading the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000", Date)
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return ServiceType_ServiceTypeLK.InvoiceFrom
            End If

        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the whole display text. Failing that, a Nothing date
    ''' returns UserValue as it stands after that call, and a set date is formatted from the current
    ''' thread's UI culture.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted() As String
        Get
            Dim UserValue As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrom", UserValue) Then
                Return UserValue
            Else
                If ServiceType_InvoiceFrom Is Nothing Then
                    Return UserValue
                Else
                    ' The dd-MMM-yy pattern gives a two-digit day, the culture's abbreviated month
                    ' name and a two-digit year, joined by dashes, so the century is not shown.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", ServiceType_InvoiceFrom)
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrom", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caller's override is checked first, then ViewMode decides using the nullable date.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        ' In ViewMode the field hides whenever ServiceType_InvoiceFrom is Nothing,
                        ' which also covers a missing lookup entry.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ServiceType_InvoiceFrom Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType.ProgressActivitiesToNewActivityPlan"
    ''' <summary>
    ''' Read from the resolved service type entry; False when no entry is resolved or at design
    ''' time.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return ServiceType_ServiceTypeLK.ProgressActivitiesToNewActivityPlan
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesToNewActivityPlan", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Always shown in the listed modes unless UserCodeCheckVisibility returns Hide or an unlisted
    ''' enum value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesToNewActivityPlan")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType.Archive"

    ''' <summary>
    ''' Archive has a caption and a visibility rule but no value property in this region. Its
    ''' language key "Archive" is shared with VATCode_Archive_Label, so one translation covers both.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_Archive", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    ''' <summary>
    ''' As with the flag fields, no ViewMode hides Archive by value; only UserCodeCheckVisibility
    ''' can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region

#Region "IVATCodeViewModel Lookups"

#Region "VATCode.VATCodeDsc"

    ''' <summary>
    ''' The VATCode projections read VATCode_VATCodeLK instead of the service type lookup, with the
    ''' same design-time and missing-entry handling as the service type fields.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeDsc Value)"
            Else
                If VATCode_VATCodeLK Is Nothing Then Return Nothing
                Return VATCode_VATCodeLK.VATCodeDsc
            End If

        End Get
    End Property

    ''' <summary>
    ''' The key is VATCodeDsc, but the English fallback passed is "VATCode".
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("VATCode_VATCodeDsc", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Nothing and "" compare equal in VB, so the description is hidden in
                            ' ViewMode both when it is blank and when no VAT code entry is
                            ' resolved.
                            If VATCode_VATCodeDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "VATCode.VATRate"
    ''' <summary>
    ''' Decimal is not nullable, so Return Nothing with no lookup entry yields 0D. A missing VAT
    ''' code therefore reads the same as a zero rate.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                If VATCode_VATCodeLK Is Nothing Then Return Nothing
                Return VATCode_VATCodeLK.VATRate
            End If

        End Get
    End Property

    ''' <summary>
    ''' A user-supplied format wins. Otherwise String.Format runs without a provider and uses the
    ''' current culture, so a rate of 17.5 renders as "17.5" or "17,5" depending on the thread's
    ''' culture.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Formatted() As String
        Get
            Dim UserValue As String = ""
            If UserGetFormattedValue("VATCode_VATRate", UserValue) Then
                Return UserValue
            Else
                Return String.Format("{0}", VATCode_VATRate)
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("VATCode_VATRate", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A missing VAT code also reads as 0, so in ViewMode this test hides
                            ' the rate both for a zero-rated code and for no code at all.
                            ' ReadOnlyMode skips the test and shows the rate.
                            If VATCode_VATRate = 0 Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "VATCodeRef.VATCodeRef"

    ''' <summary>
    ''' Read from the VAT code entry; Nothing when no entry is resolved.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeRef Value)"
            Else
                If VATCode_VATCodeLK Is Nothing Then Return Nothing
                Return VATCode_VATCodeLK.VATCodeRef
            End If

        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("VATCode_VATCodeRef", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A Nothing reference compares equal to "" here, so in ViewMode the
                            ' field hides for a missing entry as well as for a blank reference.
                            If VATCode_VATCodeRef = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "VATCode.Archive"

    ''' <summary>
    ''' Uses the same "Archive" language key as ServiceType_Archive_Label, so only the
    ''' UserGetLabelDsc name tells the two captions apart.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("VATCode_Archive", UserLabel) Then
                Return UserLabel
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible() As Boolean
        Get
            ' There is no value test for VATCode_Archive in any mode; an explicit Hide from
            ' UserCodeCheckVisibility is the only way to hide it.
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default behaviour - Remove TortenixCoreEnums.ViewModeEnum.NewMode to remove visible settings when creating new record
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode, TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode, TortenixCoreEnums.ViewModeEnum.EditMode, TortenixCoreEnums.ViewModeEnum.AttachMode
                            Return True
                        Case Else
                            System.Diagnostics.Debug.Assert(False, "ViewModeEnum constant not catered for")
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region
#End Region

#Region "Properties"

    ''' <summary>
    ''' Backed by m_PupilActivityLoaded. PropertyChanged is raised only when ChangePropertyValue
    ''' returns True, so assigning the current value again raises nothing. The settable properties
    ''' below follow the same guard.
    ''' </summary>
    Public Property PupilActivityLoaded As Boolean
        Get
            Return m_PupilActivityLoaded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_PupilActivityLoaded, value, "") Then
                RaisePropertyChanged("PupilActivityLoaded")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null-conditional access gives Nothing when no academic year entry is resolved, which leaves
    ''' the start date with no lower bound. StartMaxDate does the same for the upper bound through
    ''' YearEnd.
    ''' </summary>
    Public ReadOnly Property StartMinDate As Date?
        Get
            Return AcademicYear_AcademicYearLK?.YearStart
        End Get
    End Property

    Public ReadOnly Property StartMaxDate As Date?
        Get
            Return AcademicYear_AcademicYearLK?.YearEnd
        End Get
    End Property

    ''' <summary>
    ''' Mirrors StartDate, so a finish date bound to it cannot be set earlier than the start.
    ''' PropertyModified re-announces it whenever StartDate or EndDate changes.
    ''' </summary>
    Public ReadOnly Property FinishMinDate As Date
        Get
            Return StartDate
        End Get
    End Property

    ''' <summary>
    ''' Has no backing field of its own: the value lives on StudyMemberViewModelCollection.FilterOn
    ''' and reads as False while that collection is Nothing.
    ''' </summary>
    Public Property FilterOn As Boolean
        Get
            Return Me.StudyMemberViewModelCollection IsNot Nothing AndAlso Me.StudyMemberViewModelCollection.FilterOn
        End Get
        Set(value As Boolean)
            ' An assignment is dropped silently while the member collection does not exist yet.
            If Me.StudyMemberViewModelCollection IsNot Nothing Then
                If Me.ChangePropertyValue(Of Boolean)(Me.StudyMemberViewModelCollection.FilterOn, value, "") Then
                    RaisePropertyChanged("FilterOn")
                    ' The toolbar is refreshed only after a real change, because ShowFilterOnTool
                    ' and ShowFilterOffTool both depend on FilterOn.
                    ToolbarCoordinator.RefreshToolbarOnce()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the study's member grid, which InitialiseViewModel creates. FilterOn, the three
    ''' toolbar tests and IsOnFinanceView all read through this property.
    ''' </summary>
    Public Property StudyMemberViewModelCollection As PupilActivityViewModelCollection
        Get
            Return m_StudyMemberViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If Me.ChangePropertyValue(Of PupilActivityViewModelCollection)(m_StudyMemberViewModelCollection, value, "") Then
                RaisePropertyChanged("StudyMemberViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds chart data for the income analysis. ShowIncomeAnalysisChart is a separate flag, so the
    ''' chart's visibility is not derived from whether data is present.
    ''' </summary>
    Public Property IncomeAnalysisData As ChartDataViewModel
        Get
            Return m_IncomeAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(Of ChartDataViewModel)(m_IncomeAnalysisData, value, "") Then
                RaisePropertyChanged("IncomeAnalysisData")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds chart data for the member analysis, paired with the independent
    ''' ShowMemberAnalysisChart flag.
    ''' </summary>
    Public Property MemberAnalysisData As ChartDataViewModel
        Get
            Return m_MemberAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(Of ChartDataViewModel)(m_MemberAnalysisData, value, "") Then
                RaisePropertyChanged("MemberAnalysisData")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in its own field and announced through the same ChangePropertyValue guard as the
    ''' chart data.
    ''' </summary>
    Public Property ShowIncomeAnalysisChart As Boolean
        Get
            Return m_ShowIncomeAnalysisChart
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_ShowIncomeAnalysisChart, value, "") Then
                RaisePropertyChanged("ShowIncomeAnalysisChart")
            End If
        End Set
    End Property

    Public Property ShowMemberAnalysisChart As Boolean
        Get
            Return m_ShowMemberAnalysisChart
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_ShowMemberAnalysisChart, value, "") Then
                RaisePropertyChanged("ShowMemberAnalysisChart")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The tab captions bypass UserGetLabelDsc and go straight to the language table.
    ''' </summary>
    Public ReadOnly Property TabDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property

    Public ReadOnly Property TabMembers_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabMembers_Label", "Members")
        End Get
    End Property

    ''' <summary>
    ''' The Instructions caption uses the plain key "Instructions" rather than a key ending in
    ''' _Label, unlike the other two tabs.
    ''' </summary>
    Public ReadOnly Property TabInstructions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
        End Get
    End Property

#End Region

#Region "REGION: ATTRIBUTES"
#End Region

#Region "REGION: COMMAND PROPERTIES"

#End Region

#Region "REGION: OVERRIDABLE OVERIDES"

    ''' <summary>
    ''' InitialiseViewModel is used to initialise ViewModels that may
    ''' contain nested ViewModels; this must be done after the currentstate
    ''' is set
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        ' Configures the member grid to show finance, pupil details, pupil and debtor columns and
        ' to hide the activity description and activity type columns.
        Me.StudyMemberViewModelCollection = New PupilActivityViewModelCollection(Me, Me, True) With {.ShowActivityDscInGrid = False, .ShowActivityTypeInGrid = False, .ShowFinanceInGrid = True, .ShowPupilDetailsInGrid = True, .ShowPupil = True, .ShowDebtor = True}
        ' Creates the contact ledger, contact activity and diary collections as well. The activity
        ' plan, pupil activity and resource assignment collections from IActivityServiceViewModel
        ' are not assigned in this method.
        Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
        Me.DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False)

        ' The base initialisation runs last, after every nested collection created above exists.
        MyBase.InitialiseViewModel()
    End Sub


    ''' <summary>
    ''' Pushes the new ViewMode into the member grid before the base handler runs, so the grid's
    ''' mode stays in step with the study. The null check covers a mode change that arrives before
    ''' InitialiseViewModel has created the grid.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If Me.StudyMemberViewModelCollection IsNot Nothing Then
            Me.StudyMemberViewModelCollection.ViewMode = ViewMode
        End If

        MyBase.ViewModeChanged()
    End Sub


    ''' <summary>
    ''' The Members and Statistics tabs appear only in ViewMode. For example, in EditMode or NewMode
    ''' GetTabVisible("Members") returns False, while "Detail" or any other name returns True. CType
    ''' throws if param cannot be converted to a String.
    ''' </summary>
    Public Overrides Function GetTabVisible(param As Object) As Boolean
        Select Case CType(param, String)
            Case "Members", "Statistics"
                Return ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Runs the base bookkeeping for the change first, then applies the study's own dependent
    ''' updates.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(Of T)(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "AcademicYear"
                'Me.AcademicYear_AcademicYearLK --> reference to dependency object --> class --> property (both are objects)
                If AcademicYear_AcademicYearLK IsNot Nothing Then
                    StartDate = AcademicYear_AcademicYearLK.YearStart
                    EndDate = AcademicYear_AcademicYearLK.YearEnd
                End If
            ' StartMinDate and StartMaxDate come from the academic year, and FinishMinDate mirrors
            ' StartDate. All three are re-announced on any date change so that bound controls read
            ' them again.
            Case "StartDate", "EndDate"
                RaisePropertyChanged("StartMinDate")
                RaisePropertyChanged("StartMaxDate")
                RaisePropertyChanged("FinishMinDate")
        End Select
    End Sub

    ''' <summary>
    ''' The per-property visibility hook that every _Visible getter consults first. Only
    ''' ActivityCancelReason gets a fixed answer: Show when StudyStatus equals "C", and Hide for any
    ''' other status, including Nothing. Every other name returns Notspecified, which leaves the
    ''' choice to the getter's own ViewMode logic.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        Select Case PropertyName
            Case "ActivityCancelReason"
                Return If(StudyStatus = "C", TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select

    End Function
#End Region

#Region "OVERRIDABLE LOOKUPS"
    ''' <summary>
    ''' Provide a pre-filtered lookup list for use in comboboxes, list selectors etc.
    ''' </summary>
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)

        ' Only the service type list is pre-filtered. It yields the non-archived entries of
        ' ServiceTypeLK, or Nothing when that list is Nothing. Where is deferred, so the Archive
        ' flags are read each time the result is enumerated. Any other ListType leaves the Select
        ' without a Return, so the function yields Nothing.
        Select Case GetType(ListType)
            Case GetType(LKServiceTypeViewModel)
                If Me.ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceTypeLK.Where(Function(s) s.Archive = False)
        End Select

    End Function

#Region "IPupilActivityParentViewModel Extra"

    ''' <summary>
    ''' Fixed at False; IsChildOnDiaryView and IsOnPaymentScheduleView further down are fixed at
    ''' False in the same way.
    ''' </summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Exposes the view model's LeaveReasonLK list under the name that
    ''' IPupilActivityParentViewModel expects.
    ''' </summary>
    Public ReadOnly Property ActivityLeaveReasonLK As List(Of LKLeaveReasonViewModel) Implements IPupilActivityParentViewModel.ActivityLeaveReasonLK
        Get
            Return LeaveReasonLK
        End Get
    End Property

    ''' <summary>
    ''' Passes ServiceTypeLK through unfiltered, unlike GetAvailableLK and FilterLookup.
    ''' </summary>
    Public ReadOnly Property ActivityServiceTypeLK As List(Of LKServiceTypeViewModel) Implements IPupilActivityParentViewModel.ActivityServiceTypeLK
        Get
            Return ServiceTypeLK
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The filter-on tool shows only while filtering is off, tab index 1 is selected and the member
    ''' collection exists. ShowFilterOffTool mirrors it on FilterOn, so at most one of the two tools
    ''' is offered at a time.
    ''' </summary>
    Public Overrides Function ShowFilterOnTool() As Boolean
        Return Me.FilterOn = False AndAlso Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing
    End Function

    Public Overrides Function ShowFilterOffTool() As Boolean
        Return Me.FilterOn AndAlso Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing
    End Function

    ''' <summary>
    ''' The select-checkbox tool needs the same tab and collection as the filter tools but ignores
    ''' the filter state.
    ''' </summary>
    Public Overrides Function ShowSelectCheckBoxTool() As Boolean
        Return Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing
    End Function

    ''' <summary>
    ''' Routed through the FilterOn property so the change notification and toolbar refresh happen.
    ''' The call has no effect while the member collection is Nothing.
    ''' </summary>
    Public Overrides Sub SetFilter(Value As Boolean)
        Me.FilterOn = Value
    End Sub

    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)

        Select Case LKName
            Case "ServiceType"
                ' Narrows service types to entries that are not archived and whose
                ' ServiceTypeCategory equals 9. DirectCast needs every element to implement
                ' ILKServiceTypeViewModel, otherwise InvalidCastException is thrown. This filter
                ' is stricter than GetAvailableLK, which checks only Archive.
                Return LKList.Where(Function(a) Not CType(DirectCast(a, ILKServiceTypeViewModel), ILKServiceTypeViewModel).Archive AndAlso CType(DirectCast(a, ILKServiceTypeViewModel), ILKServiceTypeViewModel).ServiceTypeCategory = 9).ToList
            Case Else
                ' Every other lookup name is passed to the base filtering unchanged.
                Return MyBase.FilterLookup(LKName, LKList)
        End Select


    End Function

#End Region

#Region "IActivityServiceViewModel"

    ''' <summary>
    ''' Collections required by IActivityServiceViewModel. Each setter raises PropertyChanged only
    ''' on a real change, so bound views rebind only when the instance actually changes.
    ''' </summary>
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If Me.ChangePropertyValue(Of ContactLedgerViewModelCollection)(m_ContactLedgerViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property

    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If Me.ChangePropertyValue(Of DiaryViewModelCollection)(m_DiaryViewModelCollection, value, "") Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property

    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If Me.ChangePropertyValue(Of ContactActivityViewModelCollection)(m_ContactActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not created in InitialiseViewModel, so it reads Nothing until a caller assigns it.
    ''' </summary>
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If Me.ChangePropertyValue(Of ActivityPlanViewModelCollection)(m_ActivityPlanViewModelCollection, value, "") Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from StudyMemberViewModelCollection even though both have the type
    ''' PupilActivityViewModelCollection. The member grid that this study creates and filters lives
    ''' in StudyMemberViewModelCollection, not here.
    ''' </summary>
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If Me.ChangePropertyValue(Of PupilActivityViewModelCollection)(m_PupilActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the activity plan collection, it keeps whatever value is assigned and starts as Nothing
    ''' here.
    ''' </summary>
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If Me.ChangePropertyValue(Of ResourceAssignmentViewModelCollection)(m_ResourceAssignmentViewModelCollection, value, "") Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property

    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' True only when the member grid has a current row whose OnFinanceTab is set. It expects
    ''' StudyMemberViewModelCollection to exist, which InitialiseViewModel ensures.
    ''' </summary>
    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            Return Me.StudyMemberViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso Me.StudyMemberViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    ''' <summary>
    ''' Fixed at False.
    ''' </summary>
    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

#End Region

End Class
