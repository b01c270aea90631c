' Presents one study record for display by wrapping an LKStudyModel and exposing each of its
' fields as a read-only value. Most fields also get a label and a visibility flag, and the dates
' and status also get formatted text. Every value reads from the model, but falls back to fixed
' design-time values when Bootstrapper reports design mode or no model has been loaded yet.
' Labels, formatted text and visibility first consult per-field user hooks from the base class,
' keyed by the field name as a string. Only when a hook declines does a property use a localized
' default, a fixed date format or a built-in status mapping. GetItem fills the model from the
' server, so until it succeeds every value property returns its placeholder.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

''' <summary>
''' View model for a single study, built on the shared base class and exposed through
''' ILKStudyViewModel so callers can depend on the interface.
''' </summary>
Public Class LKStudyViewModel
    Inherits LKBaseViewModel
    Implements ILKStudyViewModel


#Region " Public Properties "

    ''' <summary>
    ''' Backing model for every value property below; Nothing means not yet loaded. GetItem replaces
    ''' it only after a successful server lookup.
    ''' </summary>
    Public Property LKStudyModel As LKStudyModel Implements ILKStudyViewModel.LKStudyModel

    ''' <summary>
    ''' Overrides the base identifier so it follows the wrapped model, returning a fixed parsed GUID
    ''' when in design mode or when no model is set.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKStudyModel.ID
        End Get
    End Property

    Public ReadOnly Property Study_Label As String
        Get
            ' Starts empty so the result is defined whether or not the hook below writes a label
            ' into it.
            Dim vResult As String = ""
            ' The user hook gets the first say on the caption; only when it returns False does the
            ' localized string for key "Study" apply, with "Study" as its default text.
            If Not UserGetLabelDsc("Study", vResult) Then vResult = Language.GetLanguageString("Study", "Study")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Study_Visible As Boolean
        Get

            ' Maps the user visibility setting to a Boolean. Hide gives False, while Show and
            ' ShowEnabled both give True here because this entry has no value of its own to test.
            ' Any other enum value drops to the final False.
            Select Case UserCodeCheckVisibility("Study")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Return True
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property StudyDsc As String Implements ILKStudyViewModel.StudyDsc
        Get
            ' Design mode shows a bracketed marker so designers see where the text lands, and a
            ' missing model takes the same path instead of failing on a null reference.
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return "(StudyDsc Value)" Else Return LKStudyModel.StudyDsc
        End Get
    End Property

    Public ReadOnly Property StudyDsc_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("StudyDsc", vResult) Then vResult = Language.GetLanguageString("StudyDsc", "Study")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property StudyDsc_Visible As Boolean
        Get

            ' Unlike plain Show, ShowEnabled hides the field when there is nothing to show. For
            ' example, a loaded model with an empty StudyDsc returns False, while "Maths" returns
            ' True.
            Select Case UserCodeCheckVisibility("StudyDsc")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Dim vResult As Boolean = True
                    ' In VB, a string compared with "" by = is also equal when it is Nothing, so a
                    ' null description hides the field here as well.
                    If Me.StudyDsc = "" Then vResult = False
                    Return vResult
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property StudyCode As String Implements ILKStudyViewModel.StudyCode
        Get
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return "(StudyCode Value)" Else Return LKStudyModel.StudyCode
        End Get
    End Property

    Public ReadOnly Property StudyCode_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("StudyCode", vResult) Then vResult = Language.GetLanguageString("StudyCode", "Study Code")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property StudyCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("StudyCode")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Dim vResult As Boolean = True
                    ' The same empty-or-Nothing test as for StudyDsc. In design mode the
                    ' placeholder text is non-empty, so the field stays visible.
                    If Me.StudyCode = "" Then vResult = False
                    Return vResult
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ServiceType As Guid Implements ILKStudyViewModel.ServiceType
        Get
            ' ServiceType is a Guid, so the fallback is a fixed parsed Guid, not a marker string.
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKStudyModel.ServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("ServiceType", vResult) Then vResult = Language.GetLanguageString("ServiceType", "Service Type")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get

            ' A Guid has no empty case tested here, so ShowEnabled behaves exactly like Show.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Return True
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property StartDate As Date Implements ILKStudyViewModel.StartDate
        Get
            ' Placeholder date used in design mode or before loading, chosen so the formatted and
            ' visibility properties below still have a real date to work with.
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return New Date(2000, 1, 1) Else Return LKStudyModel.StartDate
        End Get
    End Property

    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim vResult As String = ""
            ' Without a user-supplied format, the date is rendered as dd-MMM-yy using the current
            ' UI culture, so month names follow the user's language. In an English culture, 1
            ' January 2000 becomes "01-Jan-00".
            If Not UserGetFormattedValue("StartDate", vResult) Then vResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            Return vResult
        End Get
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("StartDate", vResult) Then vResult = Language.GetLanguageString("StartDate", "Start Date")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("StartDate")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Dim vResult As Boolean = True
                    ' Comparing a Date with Nothing tests against the default Date value. A model
                    ' whose StartDate was never set therefore hides the field, while the
                    ' design-time 1 January 2000 keeps it visible.
                    If Me.StartDate = Nothing Then vResult = False
                    Return vResult
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property EndDate As Date Implements ILKStudyViewModel.EndDate
        Get
            ' Same design-time and unloaded fallback as StartDate, so both dates show the same
            ' placeholder.
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return New Date(2000, 1, 1) Else Return LKStudyModel.EndDate
        End Get
    End Property

    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim vResult As String = ""
            ' Same culture-aware dd-MMM-yy rendering as StartDate_Formatted, so the two dates look
            ' alike unless a hook overrides one of them.
            If Not UserGetFormattedValue("EndDate", vResult) Then vResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            Return vResult
        End Get
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("EndDate", vResult) Then vResult = Language.GetLanguageString("EndDate", "End Date")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EndDate")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Dim vResult As Boolean = True
                    ' A default, unset EndDate hides the field under ShowEnabled, matching the
                    ' StartDate rule.
                    If Me.EndDate = Nothing Then vResult = False
                    Return vResult
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property Instructions As String Implements ILKStudyViewModel.Instructions
        Get
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return "(Instructions Value)" Else Return LKStudyModel.Instructions
        End Get
    End Property

    Public ReadOnly Property Instructions_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("Instructions", vResult) Then vResult = Language.GetLanguageString("Instructions", "Instructions")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Instructions_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Instructions")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Dim vResult As Boolean = True
                    ' Instructions are hidden under ShowEnabled when empty or Nothing, as with the
                    ' other text fields.
                    If Me.Instructions = "" Then vResult = False
                    Return vResult
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property StudyStatus As String Implements ILKStudyViewModel.StudyStatus
        Get
            ' Design mode returns the code "L", so StudyStatus_Formatted shows "Live" in the
            ' designer.
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return "L" Else Return LKStudyModel.StudyStatus
        End Get
    End Property

    Public ReadOnly Property StudyStatus_Formatted As String
        Get
            Dim vResult As String = ""
            ' A user-supplied formatted value wins outright. The code-to-text mapping below runs
            ' only when the hook returns False.
            If Not UserGetFormattedValue("StudyStatus", vResult) Then
                ' Guards the Select Case against a Nothing status from the model and yields empty
                ' text instead.
                If Me.StudyStatus Is Nothing Then
                    vResult = ""
                Else
                    ' Turns the stored one-letter code into display text: "L" gives "Live", "P"
                    ' gives "Pending", and any other code, including lower-case "l", gives an
                    ' empty string. These texts are fixed and do not go through Language.
                    Select Case Me.StudyStatus
                        Case "L" : vResult = "Live"
                        Case "P" : vResult = "Pending"
                        Case Else : vResult = ""
                    End Select
                End If
            End If
            Return vResult
        End Get
    End Property

    Public ReadOnly Property StudyStatus_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("StudyStatus", vResult) Then vResult = Language.GetLanguageString("StudyStatus", "Study Status")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property StudyStatus_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("StudyStatus")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Dim vResult As Boolean = True
                    ' This checks the raw code, not the formatted text. An unmapped code such as
                    ' "X" is therefore still visible under ShowEnabled, even though
                    ' StudyStatus_Formatted shows it as empty.
                    If Me.StudyStatus = "" Then vResult = False
                    Return vResult
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property VATCode As Guid Implements ILKStudyViewModel.VATCode
        Get
            ' Same fixed parsed Guid fallback as ServiceType.
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKStudyModel.VATCode
        End Get
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("VATCode", vResult) Then vResult = Language.GetLanguageString("VATCode", "VATCode")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("VATCode")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Return True
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property PaymentDueBy As Date Implements ILKStudyViewModel.PaymentDueBy
        Get
            ' Same placeholder date as StartDate and EndDate.
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return New Date(2000, 1, 1) Else Return LKStudyModel.PaymentDueBy
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_Formatted As String
        Get
            Dim vResult As String = ""
            ' Same culture-aware dd-MMM-yy rendering as the other dates unless the hook supplies
            ' text.
            If Not UserGetFormattedValue("PaymentDueBy", vResult) Then vResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDueBy)
            Return vResult
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("PaymentDueBy", vResult) Then vResult = Language.GetLanguageString("PaymentDueBy", "Payment Due By")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PaymentDueBy")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Dim vResult As Boolean = True
                    ' Hidden under ShowEnabled when the due date is the default Date value.
                    If Me.PaymentDueBy = Nothing Then vResult = False
                    Return vResult
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property OfferInstallments As Boolean Implements ILKStudyViewModel.OfferInstallments
        Get
            ' A Boolean has no empty state, so the fallback is simply False. The visibility
            ' property below therefore does not test the value.
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return False Else Return LKStudyModel.OfferInstallments
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("OfferInstallments", vResult) Then vResult = Language.GetLanguageString("OfferInstallments", "Offer Installments")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("OfferInstallments")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Return True
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive flag so it reflects the loaded model, giving False in design mode
    ''' or before loading.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKStudyModel Is Nothing Then Return False Else Return LKStudyModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim vResult As String = ""
            If Not UserGetLabelDsc("Archive", vResult) Then vResult = Language.GetLanguageString("Archive", "Archive")
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hide  'Hide
                    Return False
                Case CheckVisibilityEnum.Show  'Show
                    Return True
                Case CheckVisibilityEnum.ShowEnabled  'ShowEnabled
                    Return True
            End Select

            Return False

        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Prefers an abbreviation supplied by the base class.
            Dim vResult = GetAbbrv()
            ' Falls back to an abbreviation computed from DisplayName, which may itself come from
            ' StudyDsc. With no override for either, this depends on the description text, or on
            ' the marker text in design mode.
            If vResult = "" Then vResult = CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return vResult
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim vResult = GetDisplayName()
            ' When the base class supplies no display name, the study description is used. An
            ' unloaded model therefore yields its placeholder text, and AbbrvDsc inherits that
            ' fallback.
            If vResult = "" Then vResult = StudyDsc
            Return vResult
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        ' A new proxy is created for each call, so this method keeps no connection state between
        ' calls.
        Dim vProxy As New DataProxy.StudyProxy

        ' The False argument is passed straight to the lookup, and its effect lies inside the
        ' proxy. Awaiting keeps the caller's context free while the server responds.
        Dim vServerContext = Await vProxy.StudyLookupItemAsync(ID, False)

        ' On failure, the server's reply is converted and returned unchanged and LKStudyModel
        ' keeps its previous value. Callers must check the result rather than assume the
        ' properties changed.
        If Not vServerContext.Success Then Return vServerContext.ToServerReplyContext

        ' Swapping in the new model changes every value, formatted, visibility and display
        ' property at once, because each one reads LKStudyModel on every access.
        LKStudyModel = vServerContext.Model

        ' A freshly constructed reply stands for success here. The server's own success context is
        ' not passed back.
        Return New ServerReplyContext

    End Function

#End Region

End Class
