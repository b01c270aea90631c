' Exposes read-only display properties for one history row, most of them relaying fields of the
' purchase reached through PurchaseID_PurchaseLK. Each field has a value getter plus companions.
' The _Label getter asks UserGetLabelDsc first and falls back to XperiosLanguage. The _Formatted
' getter asks UserGetFormattedValue first and otherwise formats the value itself. The _Visible
' getter maps the result of UserCodeCheckVisibility, and for unset rules it looks at ViewMode and
' the current value. Nothing is stored here: every getter recomputes on each read, and a missing
' lookup flows into empty text and, in Amend mode, hidden fields.
Imports System.Text.RegularExpressions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel

#Region "GetOnly properties"
#Region "HireID_StatusID"

    ''' <summary>
    ''' Visibility of the three status flags depends only on the rule lookup, since there is no
    ''' field value to test. Show and Notspecified both make the control visible, so it stays on
    ''' unless a rule hides it. Any enum value outside the three named ones falls to Case Else and
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_RequestedCancellation")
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

    ''' <summary>
    ''' Uses the same mapping as the requested-cancellation flag but its own rule key, so a rule
    ''' written for one flag has no effect on the others.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_ValidationRequired")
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

    ''' <summary>
    ''' Third status flag, with the same rule-only mapping; Notspecified again means visible.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Waiting")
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
#End Region

    ''' <summary>
    ''' Unlike the nullable date fields below, this value is a plain DateTime, so a missing lookup
    ''' cannot return Nothing and yields DateTime.MinValue instead. The _Visible getter depends on
    ''' that choice.
    ''' </summary>
    <VSEditor("tblPurchase", "ApplicationDateTime")>
    Public ReadOnly Property PurchaseID_ApplicationDateTime As DateTime
        Get
            ' When IsDesignMode is true, the lookup is never read. Visual Basic's implicit
            ' conversion turns the string literal into the DateTime return type.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' PurchaseID_PurchaseLK is read on every call and not cached in this getter, so
                ' the result always follows whatever that property currently returns.
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    ' DateTime.MinValue marks "no purchase". Returning Nothing would also produce
                    ' the type's default value here, but naming MinValue makes the check in
                    ' PurchaseID_ApplicationDateTime_Visible line up with it.
                    Return DateTime.MinValue
                Else
                    Return _item.ApplicationDateTime
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A language-file override takes priority. Otherwise the date is written as two-digit day,
    ''' abbreviated month and two-digit year, with the month name taken from CurrentUICulture. There
    ''' is no Nothing check, because the value cannot be Nothing, so a row without a purchase
    ''' formats DateTime.MinValue rather than returning an empty string.
    ''' </summary>
    Public ReadOnly Property PurchaseID_ApplicationDateTime_Formatted As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            ' When this call returns True, _val is returned exactly as the call left it and no
            ' date formatting runs. Only a False result leads to the built-in format.
            If (UserGetFormattedValue("PurchaseID_ApplicationDateTime", _val) = False) Then
                'Date format applied
                _val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PurchaseID_ApplicationDateTime)
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' The override key carries the PurchaseID_ prefix, while the language-file key is the bare
    ''' column name with an English default. An override set for this property therefore does not
    ''' change other labels that share the language key.
    ''' </summary>
    Public ReadOnly Property PurchaseID_ApplicationDateTime_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_ApplicationDateTime", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' A Hide or Show rule decides on its own. Only Notspecified looks further, at ViewMode and
    ''' then at the value.
    ''' </summary>
    Public ReadOnly Property PurchaseID_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Amend mode checks the value; every other mode shows the field when no
                    ' rule is set.
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            ' The time-only Date literal has the default date part, so it equals
                            ' DateTime.MinValue. For example, with no purchase the getter returns
                            ' MinValue, this test is true, and the field is hidden in Amend mode.
                            If (Me.PurchaseID_ApplicationDateTime = #12:00:00 AM#) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable Date, so a missing purchase gives Nothing rather than a sentinel date. In
    ''' design mode, the string literal is converted implicitly to Date?.
    ''' </summary>
    <VSEditor("tblPurchase", "OfferDate")>
    Public ReadOnly Property PurchaseID_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.OfferDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-format order as the application date, but guarded. When the offer date is
    ''' Nothing, _val keeps its initial empty string instead of being formatted.
    ''' </summary>
    Public ReadOnly Property PurchaseID_OfferDate_Formatted As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetFormattedValue("PurchaseID_OfferDate", _val) = False) Then
                'Date format applied
                If Me.PurchaseID_OfferDate IsNot Nothing Then
                    ' Passing CurrentUICulture as the provider makes the MMM month abbreviation
                    ' follow the user-interface language, not the regional format setting.
                    _val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PurchaseID_OfferDate)
                End If
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' The override key is PurchaseID_OfferDate; if there is none, the language key OfferDate is
    ''' used with the default text "Offer Date".
    ''' </summary>
    Public ReadOnly Property PurchaseID_OfferDate_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_OfferDate", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' In Amend mode the field is hidden when the offer date is Nothing, which covers both a
    ''' purchase with no offer date and no purchase at all.
    ''' </summary>
    Public ReadOnly Property PurchaseID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            ' Is Nothing on a Date? is true only when it holds no value; any real
                            ' date, including an early one, keeps the field visible.
                            If (Me.PurchaseID_OfferDate Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date relayed from the purchase, following the same pattern as OfferDate: Nothing
    ''' when there is no purchase or no finish date.
    ''' </summary>
    <VSEditor("tblPurchase", "FinishDate")>
    Public ReadOnly Property PurchaseID_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.FinishDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' An empty string is returned both when no override exists and the finish date is Nothing;
    ''' otherwise the date is formatted in the same pattern as the other dates.
    ''' </summary>
    Public ReadOnly Property PurchaseID_FinishDate_Formatted As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetFormattedValue("PurchaseID_FinishDate", _val) = False) Then
                'Date format applied
                If Me.PurchaseID_FinishDate IsNot Nothing Then
                    _val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PurchaseID_FinishDate)
                End If
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' Label lookup for the finish date: the override comes first, then the language key FinishDate
    ''' with the default text "Finish Date".
    ''' </summary>
    Public ReadOnly Property PurchaseID_FinishDate_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_FinishDate", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' A row without a finish date is hidden in Amend mode and shown in every other mode, unless a
    ''' rule says otherwise.
    ''' </summary>
    Public ReadOnly Property PurchaseID_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            If (Me.PurchaseID_FinishDate Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date of the purchase, nullable like the offer and finish dates, so the same Nothing
    ''' checks apply downstream.
    ''' </summary>
    <VSEditor("tblPurchase", "StartDate")>
    Public ReadOnly Property PurchaseID_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.StartDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' This follows the same path as FinishDate_Formatted: override, then a Nothing guard, then
    ''' culture-aware formatting with CurrentUICulture.
    ''' </summary>
    Public ReadOnly Property PurchaseID_StartDate_Formatted As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetFormattedValue("PurchaseID_StartDate", _val) = False) Then
                'Date format applied
                If Me.PurchaseID_StartDate IsNot Nothing Then
                    _val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PurchaseID_StartDate)
                End If
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' The override key is PurchaseID_StartDate; the fallback is the language key StartDate with
    ''' the default text "Start Date".
    ''' </summary>
    Public ReadOnly Property PurchaseID_StartDate_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_StartDate", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' An unset rule hides the start date in Amend mode only when it has no value.
    ''' </summary>
    Public ReadOnly Property PurchaseID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            If (Me.PurchaseID_StartDate Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The return type is a non-nullable Guid, so the Return Nothing below gives the default Guid
    ''' value, not a null. Callers cannot tell "no purchase" apart from that default through this
    ''' property.
    ''' </summary>
    <VSEditor("tblPurchase", "ServiceType")>
    Public ReadOnly Property PurchaseID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.ServiceType
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Label for the service type: the override key comes first, then the language key ServiceType
    ''' with "Service Type" as the default.
    ''' </summary>
    Public ReadOnly Property PurchaseID_ServiceType_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_ServiceType", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' Both ViewMode branches return True, so the value is never inspected. With no rule, the field
    ''' shows in every mode, including Amend, and only a Hide rule or an unlisted enum value hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property PurchaseID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a maximum length of 1000 for this text column. Without a purchase the
    ''' getter returns Nothing.
    ''' </summary>
    <VSEditor("tblPurchase", "Notes", MaxLength:=1000)>
    Public ReadOnly Property PurchaseID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.Notes
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key is PurchaseID_Notes; the fallback is the language key Notes with the
    ''' default text "Notes".
    ''' </summary>
    Public ReadOnly Property PurchaseID_Notes_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_Notes", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' With no rule in Amend mode, empty notes are hidden and any other notes are shown.
    ''' </summary>
    Public ReadOnly Property PurchaseID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            ' In Visual Basic, the = operator treats a Nothing string as equal to
                            ' "". Notes that are Nothing because there is no purchase and notes
                            ' that are blank both hide the field.
                            If (Me.PurchaseID_Notes = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid relayed from the purchase, so the _Visible getter can use an Is Nothing test
    ''' rather than a sentinel value.
    ''' </summary>
    <VSEditor("tblPurchase", "AdditionalInformationForm")>
    Public ReadOnly Property PurchaseID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.AdditionalInformationForm
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Label lookup: the override comes first, then the language key AdditionalInformationForm with
    ''' the default text "Additional Information Form".
    ''' </summary>
    Public ReadOnly Property PurchaseID_AdditionalInformationForm_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_AdditionalInformationForm", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' In Amend mode the field shows only when the purchase exists and holds a form reference.
    ''' </summary>
    Public ReadOnly Property PurchaseID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            If (Me.PurchaseID_AdditionalInformationForm Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text column with a recorded maximum length of 10000; it is read from the purchase and
    ''' returns Nothing when there is none.
    ''' </summary>
    <VSEditor("tblPurchase", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PurchaseID_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.AdditionalInformationXML
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A language-file override wins. Otherwise the raw value goes through
    ''' CoreFunctions.FormatXMLContent, including when it is Nothing because there is no purchase,
    ''' since no guard is applied here.
    ''' </summary>
    Public ReadOnly Property PurchaseID_AdditionalInformationXML_Formatted As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetFormattedValue("PurchaseID_AdditionalInformationXML", _val) = False) Then
                'XML format applied
                _val = CoreFunctions.FormatXMLContent(PurchaseID_AdditionalInformationXML)
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' The override key is PurchaseID_AdditionalInformationXML; the fallback is the language key
    ''' AdditionalInformationXML with its English default.
    ''' </summary>
    Public ReadOnly Property PurchaseID_AdditionalInformationXML_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_AdditionalInformationXML", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' This tests the raw XML, not the formatted text, so visibility does not depend on what
    ''' FormatXMLContent returns.
    ''' </summary>
    Public ReadOnly Property PurchaseID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            ' As with Notes, the = comparison treats Nothing and "" alike, so both
                            ' a missing purchase and empty XML hide the field in Amend mode.
                            If (Me.PurchaseID_AdditionalInformationXML = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, like ServiceType: without a purchase the getter yields the default Guid
    ''' value.
    ''' </summary>
    <VSEditor("tblPurchase", "ResourceGroup")>
    Public ReadOnly Property PurchaseID_ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.ResourceGroup
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Label lookup: the override comes first, then the language key ResourceGroup with the default
    ''' text "Resource Group".
    ''' </summary>
    Public ReadOnly Property PurchaseID_ResourceGroup_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_ResourceGroup", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' Like ServiceType_Visible, both ViewMode branches return True. The value is not checked, so
    ''' the field shows by default even in Amend mode.
    ''' </summary>
    Public ReadOnly Property PurchaseID_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so unlike ResourceGroup, a missing purchase or resource type can be detected
    ''' with Is Nothing.
    ''' </summary>
    <VSEditor("tblPurchase", "ResourceType")>
    Public ReadOnly Property PurchaseID_ResourceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.ResourceType
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' The override key is PurchaseID_ResourceType; the fallback is the language key ResourceType
    ''' with the default text "Resource Type".
    ''' </summary>
    Public ReadOnly Property PurchaseID_ResourceType_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_ResourceType", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' With no rule in Amend mode, the field is hidden when the resource type is Nothing.
    ''' </summary>
    Public ReadOnly Property PurchaseID_ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            If (Me.PurchaseID_ResourceType Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode the getter returns 1 without reading the lookup. Otherwise, because Integer
    ''' is not nullable, Return Nothing yields 0 when there is no purchase.
    ''' </summary>
    <VSEditor("tblPurchase", "Quantity")>
    Public ReadOnly Property PurchaseID_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.Quantity
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Label lookup: the override comes first, then the language key Quantity with the default text
    ''' "Quantity".
    ''' </summary>
    Public ReadOnly Property PurchaseID_Quantity_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_Quantity", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' Zero is the only test value. A missing purchase and a recorded quantity of 0 look the same
    ''' here.
    ''' </summary>
    Public ReadOnly Property PurchaseID_Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            ' Worked example: with no purchase the getter returns 0 and the field
                            ' is hidden in Amend mode; with a quantity of 3 it is shown. In other
                            ' modes both cases show.
                            If (Me.PurchaseID_Quantity = 0) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read from the purchase: Nothing when there is no purchase or no booker.
    ''' </summary>
    <VSEditor("tblPurchase", "Booker")>
    Public ReadOnly Property PurchaseID_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.Booker
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' The override key is PurchaseID_Booker; the fallback is the language key Booker with the
    ''' default text "Booker".
    ''' </summary>
    Public ReadOnly Property PurchaseID_Booker_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_Booker", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' In Amend mode with no rule, the field is hidden when the booker is Nothing and shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property PurchaseID_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            If (Me.PurchaseID_Booker Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the debtor; follows the same relay pattern as Booker.
    ''' </summary>
    <VSEditor("tblPurchase", "Debtor")>
    Public ReadOnly Property PurchaseID_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.Debtor
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Label lookup: the override comes first, then the language key Debtor with the default text
    ''' "Debtor".
    ''' </summary>
    Public ReadOnly Property PurchaseID_Debtor_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_Debtor", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' Same decision as Booker_Visible: an unset rule hides the field in Amend mode only when the
    ''' debtor is Nothing.
    ''' </summary>
    Public ReadOnly Property PurchaseID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            If (Me.PurchaseID_Debtor Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the activity rate, with the same Nothing-when-absent behaviour as the
    ''' other nullable references.
    ''' </summary>
    <VSEditor("tblPurchase", "ActivityRate")>
    Public ReadOnly Property PurchaseID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.ActivityRate
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' The override key is PurchaseID_ActivityRate; the fallback is the language key ActivityRate
    ''' with the default text "Activity Rate".
    ''' </summary>
    Public ReadOnly Property PurchaseID_ActivityRate_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_ActivityRate", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' With no rule in Amend mode, the field is hidden when the activity rate is Nothing.
    ''' </summary>
    Public ReadOnly Property PurchaseID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            If (Me.PurchaseID_ActivityRate Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text column with a recorded maximum length of 255; it returns Nothing without a purchase.
    ''' </summary>
    <VSEditor("tblPurchase", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property PurchaseID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.DiscountDsc
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' The English default "Discount" matches the one used by PurchaseID_Discount_Label. The
    ''' language keys differ (DiscountDsc vs Discount), so translations can still tell the two
    ''' apart.
    ''' </summary>
    Public ReadOnly Property PurchaseID_DiscountDsc_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_DiscountDsc", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' With no rule in Amend mode, the description is hidden when it is Nothing or empty, because
    ''' the = comparison treats those two alike.
    ''' </summary>
    Public ReadOnly Property PurchaseID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            If (Me.PurchaseID_DiscountDsc = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode the getter returns 1. Otherwise, because Decimal is not nullable, a missing
    ''' purchase gives 0.
    ''' </summary>
    <VSEditor("tblPurchase", "Discount")>
    Public ReadOnly Property PurchaseID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.Discount
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' An override from the language file wins. Otherwise the value is formatted with the currency
    ''' specifier.
    ''' </summary>
    Public ReadOnly Property PurchaseID_Discount_Formatted As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetFormattedValue("PurchaseID_Discount", _val) = False) Then
                'Number format applied
                _val = String.Format("{0:c}", PurchaseID_Discount)
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' Label lookup: the override key is PurchaseID_Discount, then the language key Discount with
    ''' the default text "Discount".
    ''' </summary>
    Public ReadOnly Property PurchaseID_Discount_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_Discount", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' Zero is the only test value, like Quantity. No purchase and a zero discount both hide the
    ''' field in Amend mode.
    ''' </summary>
    Public ReadOnly Property PurchaseID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            ' Worked example: with no purchase the getter returns 0 and this hides
                            ' the field in Amend mode; a discount of 5 is shown. Negative amounts
                            ' are not 0, so they show too.
                            If (Me.PurchaseID_Discount = 0) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text column with a recorded maximum length of 255, relayed from the purchase with Nothing
    ''' when absent.
    ''' </summary>
    <VSEditor("tblPurchase", "Narrative", MaxLength:=255)>
    Public ReadOnly Property PurchaseID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.Narrative
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' The override key is PurchaseID_Narrative; the fallback is the language key Narrative with
    ''' the default text "Narrative".
    ''' </summary>
    Public ReadOnly Property PurchaseID_Narrative_Label As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetLabelDsc("PurchaseID_Narrative", _val) = False) Then
                _val = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return _val
        End Get
    End Property


    ''' <summary>
    ''' In Amend mode an empty or Nothing narrative is hidden when no rule is set; other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property PurchaseID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewFormEnum.Amend
                            ' Relies on the same Nothing-equals-empty rule of the = operator as
                            ' the other text fields.
                            If (Me.PurchaseID_Narrative = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character status code with a recorded maximum length of 1. In design mode it returns "A"
    ''' without reading the lookup.
    ''' </summary>
    <VSEditor("tblPurchase", "Status", MaxLength:=1)>
    Public ReadOnly Property PurchaseID_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                Dim _item As LKPurchaseViewModel = Me.PurchaseID_PurchaseLK
                If (_item Is Nothing) Then
                    Return Nothing
                Else
                    Return _item.Status
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Turns the status code into display text. A language-file override comes first, then a fixed
    ''' code table.
    ''' </summary>
    Public ReadOnly Property PurchaseID_Status_Formatted As String
        Get
            Dim _val As String = "" 'Check the language file to see if there is a value for this
            If (UserGetFormattedValue("PurchaseID_Status", _val) = False) Then
                'Code format applied
                If (Me.PurchaseID_Status Is Nothing) Then
                    ' The Nothing check comes before Select Case, so a row without a purchase
                    ' yields an empty string.
                    _val = ""
                Else
                    ' Only "A" has text in this table. Any other code, such as "X", leaves the
                    ' result empty. "Active" is a literal here, not taken from XperiosLanguage as
                    ' the labels are.
                    Select Case Me.PurchaseID_Status
                        Case "A"
                            _val = "Active"
                        Case Else
                            _val = ""
                    End Select
                End If
            End If
            Return _val
        End Get
    End Property

#End Region

End Class
