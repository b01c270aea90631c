Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.CoreFunctions
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.Common
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Lookup record for the hire named by HireID. Every HireID_* property below reads through this
    ''' getter. The getter never waits for a load; it returns whatever instance the field holds at
    ''' that moment.
    ''' </summary>
    Public Property HireID_HireLK As LKHireViewModel
        Get
            ' With no HireID the cached record is dropped, so a cleared hire never shows the
            ' previous hire's values.
            If Me.HireID.HasValue Then
                ' A load starts only when nothing is cached or the cached record belongs to a
                ' different hire. A record whose ID matches is returned untouched.
                If m_HireID_HireLK Is Nothing OrElse m_HireID_HireLK.ID <> Me.HireID Then
                    ' Started on the thread pool and not awaited, so property reads stay quick and
                    ' loaded values only appear on a later read.
                    Task.Run(Async Function() As Task
                                 ' Initialise receives True when StatusType has no value or holds
                                 ' anything other than Complete.
                                 Await (m_HireID_HireLK.Initialise(Not m_HireID_HireLK.StatusType.HasValue OrElse m_HireID_HireLK.StatusType <> BV_StatusEnum.Complete))
                             End Function)
                End If
            Else
                m_HireID_HireLK = Nothing
            End If
            Return m_HireID_HireLK
        End Get
        Set(value As LKHireViewModel)
            m_HireID_HireLK = value
            ' Setting Nothing clears only the cached record; HireID keeps its current value.
            If m_HireID_HireLK IsNot Nothing Then
                ' When HireID is Nothing the <> comparison yields Nothing, which If treats as
                ' False, so the Is Nothing test is needed to copy the ID in that case.
                If Me.HireID <> m_HireID_HireLK.ID OrElse Me.HireID Is Nothing Then
                    ' Assigning the ID the item already has is skipped, so re-setting the current
                    ' record marks nothing as modified.
                    Me.HireID = m_HireID_HireLK.ID
                    ' An attached item flags its parent collection as modified; a detached one
                    ' flags itself.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property HireID_DisplayName As String
        Get
            ' Design-time placeholders let the designer render bindings without loading a hire.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Read the record once into a local so the null check and the value read use the
                ' same instance, and the getter's load check runs once per property read.
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return CType(HireID_HireLK, LKPupilActivityViewModel).DisplayName
                End If
            End If
        End Get
    End Property

    <VSEditor("tblHire", "ApplicationDateTime")> Public ReadOnly Property HireID_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string is converted to a Date implicitly. This line is only reached in
                ' design mode.
                Return "01-Jan-2000"
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    ' Returning Nothing as a Date gives the default Date value, midnight on 1
                    ' January of year 1. The visibility check below treats that value as empty.
                    Return Nothing
                Else
                    Return HireID_HireLK.ApplicationDateTime
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDateTime_Formatted As String
        Get
            Dim result As String = ""
            ' A user override comes first. The built-in format is used only when the override
            ' returns False.
            If UserGetFormattedValue(NameOf(HireID_ApplicationDateTime), result) = False Then
                ' Unlike the nullable dates, this always formats, so with no record the default
                ' Date shows as "01-Jan-01" under an English UI culture. The pattern gives a
                ' two-digit day, the UI culture's abbreviated month name and a two-digit year.
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_ApplicationDateTime)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDateTime_Label As String
        Get
            Dim result As String = ""
            ' Labels use the same override-first order. The language lookup is given the English
            ' text to use when no translation is found.
            If UserGetLabelDsc(NameOf(HireID_ApplicationDateTime), result) = False Then
                result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDateTime_Visible As Boolean
        Get
            ' Hidden and Shown are fixed by the user code. Auto hides an empty value only in view
            ' mode and always shows the field in any other mode.
            Select Case UserCodeCheckVisibility(NameOf(HireID_ApplicationDateTime))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        ' #12:00:00 AM# equals the default Date, so in view mode this hides the
                        ' field both when no record is loaded and when the stored value is that
                        ' default.
                        If (Me.HireID_ApplicationDateTime = #12:00:00 AM#) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a visibility value that none of the cases name, which hides the
            ' field.
            Return False
        End Get
    End Property

    <VSEditor("tblHire", "OfferDate")> Public ReadOnly Property HireID_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.OfferDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Formatted As String
        Get
            Dim result As String = ""
            ' AndAlso short-circuits, so an override that returns True wins even when the date has
            ' no value. Without an override, an empty date leaves the result as "".
            If UserGetFormattedValue(NameOf(HireID_OfferDate), result) = False AndAlso Me.HireID_OfferDate.HasValue Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_OfferDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_OfferDate), result) = False Then
                result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_OfferDate))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        ' HasValue is False both when no record is loaded and when the record's
                        ' date is null, so either case hides the field in view mode.
                        If (Me.HireID_OfferDate.HasValue = False) Then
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

    <VSEditor("tblHire", "AcceptedDate")> Public ReadOnly Property HireID_AcceptedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.AcceptedDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue(NameOf(HireID_AcceptedDate), result) = False AndAlso Me.HireID_AcceptedDate.HasValue Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_AcceptedDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_AcceptedDate), result) = False Then
                result = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_AcceptedDate))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        If (Me.HireID_AcceptedDate.HasValue = False) Then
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

    <VSEditor("tblHire", "FinishDate")> Public ReadOnly Property HireID_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.FinishDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue(NameOf(HireID_FinishDate), result) = False AndAlso Me.HireID_FinishDate.HasValue Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_FinishDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_FinishDate), result) = False Then
                result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_FinishDate))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        If (Me.HireID_FinishDate.HasValue = False) Then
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

    <VSEditor("tblHire", "StartDate")> Public ReadOnly Property HireID_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.StartDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue(NameOf(HireID_StartDate), result) = False AndAlso Me.HireID_StartDate.HasValue Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_StartDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_StartDate), result) = False Then
                result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_StartDate))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        If (Me.HireID_StartDate.HasValue = False) Then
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

    ''' <summary>
    ''' This is a non-nullable Guid, so it cannot report a missing value the way the nullable
    ''' properties do.
    ''' </summary>
    <VSEditor("tblHire", "ServiceType")> Public ReadOnly Property HireID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.ServiceType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_ServiceType), result) = False Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_ServiceType))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    ' The only branch is Case Else, so under Auto the service type shows in every
                    ' view mode and no empty check applies.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblHire", "Notes", MaxLength:=1000)> Public ReadOnly Property HireID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.Notes
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Notes_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_Notes), result) = False Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Notes))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        ' VB's string = treats Nothing as equal to "", so a missing record, null
                        ' notes and empty notes all hide the field in view mode.
                        If (Me.HireID_Notes = "") Then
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

    <VSEditor("tblHire", "AdditionalInformationForm")> Public ReadOnly Property HireID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.AdditionalInformationForm
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_AdditionalInformationForm), result) = False Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_AdditionalInformationForm))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        If (Me.HireID_AdditionalInformationForm.HasValue = False) Then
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

    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)> Public ReadOnly Property HireID_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.AdditionalInformationXML
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue(NameOf(HireID_AdditionalInformationXML), result) = False Then
                ' Without an override, the raw XML is passed through FormatXMLContent for display.
                result = FormatXMLContent(Me.HireID_AdditionalInformationXML)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_AdditionalInformationXML), result) = False Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_AdditionalInformationXML))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        ' The same Nothing-equals-"" rule as for notes applies, so a missing
                        ' record or empty XML hides the field in view mode.
                        If (Me.HireID_AdditionalInformationXML = "") Then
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

    <VSEditor("tblHire", "ResourceGroup")> Public ReadOnly Property HireID_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.ResourceGroup
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroup_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_ResourceGroup), result) = False Then
                result = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_ResourceGroup))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        If (Me.HireID_ResourceGroup.HasValue = False) Then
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

    <VSEditor("tblHire", "ResourceType")> Public ReadOnly Property HireID_ResourceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.ResourceType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_ResourceType), result) = False Then
                result = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_ResourceType))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        If (Me.HireID_ResourceType.HasValue = False) Then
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

    <VSEditor("tblHire", "Quantity")> Public ReadOnly Property HireID_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' A design-time quantity of 1 is non-zero, so the field stays visible in the
                ' designer under view mode.
                Return 1
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    ' Returning Nothing as an Integer gives 0.
                    Return Nothing
                Else
                    Return HireID_HireLK.Quantity
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Quantity_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_Quantity), result) = False Then
                result = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Quantity))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        ' Comparing an Integer with Nothing compares it with 0, so a stored
                        ' quantity of 0 is hidden in view mode just like a missing record.
                        If (Me.HireID_Quantity = Nothing) Then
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

    <VSEditor("tblHire", "Booker")> Public ReadOnly Property HireID_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.Booker
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Booker_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_Booker), result) = False Then
                result = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Booker))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        If (Me.HireID_Booker.HasValue = False) Then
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

    <VSEditor("tblHire", "Debtor")> Public ReadOnly Property HireID_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.Debtor
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Debtor_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_Debtor), result) = False Then
                result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Debtor))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Shown
                    Return True
                Case CheckVisibilityEnum.Auto
                    If ViewMode = ViewModeEnum.view Then
                        If (Me.HireID_Debtor.HasValue = False) Then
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

    <VSEditor("tblHire", "LeaveRequestNotificationDate")> Public ReadOnly Property HireID_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return HireID_HireLK.LeaveRequestNotificationDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue(NameOf(HireID_LeaveRequestNotificationDate), result) = False AndAlso Me.HireID_LeaveRequestNotificationDate.HasValue Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_LeaveRequestNotificationDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(HireID_LeaveRequestNotificationDate), result) = False Then
                ' The fallback label is the shorter "Notification", not the property name spelled
                ' out.
                result = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return result
        End Get
    End Property
End Class
