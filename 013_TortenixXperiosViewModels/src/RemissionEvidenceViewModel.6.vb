' Exposes the fields of the hire record reached through HireID_HireLK as read-only, display-ready
' properties of the view model. Each field has a value getter, a _Label getter and a _Visible
' getter; the date fields and the XML field also have a _Formatted getter. Each companion first
' asks an overridable hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) and
' only applies its built-in rule when the hook does not decide. Nothing is cached: every getter
' reads HireID_HireLK again, so the values follow whichever hire record the lookup holds at the
' moment of the call. In design mode the value getters return fixed placeholders instead of
' touching the lookup.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Helper"

    ''' <summary>
    ''' The attribute carries the table name and the column whose name matches this property's
    ''' suffix. Unlike the other date fields here, this value is a non-nullable DateTime, so its
    ''' companions test against DateTime.MinValue rather than HasValue.
    ''' </summary>
    <VSEditor("tblHire", "ApplicationDateTime")>
    Public ReadOnly Property HireID_ApplicationDateTime As DateTime
        Get
            ' Design mode shows a fixed placeholder date so a designer has something to render. At
            ' run time the value is read through the null-conditional operator on the hire lookup.
            Return If(Bootstrapper.IsDesignMode,
             CDate("01-Jan-2000"),
             HireID_HireLK?.ApplicationDateTime)
        End Get
    End Property
    ''' <summary>
    ''' Gives display text for the application date. There is no HasValue guard here because the
    ''' type is non-nullable, so an unset DateTime.MinValue is still formatted: with an English UI
    ''' culture it becomes "01-Jan-01".
    ''' </summary>
    Public ReadOnly Property HireID_ApplicationDateTime_Formatted As String
        Get
            Dim result As String = ""
            ' The formatting hook is consulted first; the built-in pattern below only applies when
            ' the hook returns False.
            If Not UserGetFormattedValue(NameOf(HireID_ApplicationDateTime), result) Then
                ' The "dd-MMM-yy" pattern uses the current UI culture, so the month abbreviation
                ' follows the user's language. For example, 5 March 2024 gives "05-Mar-24" under
                ' an English culture.
                result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ApplicationDateTime)
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Label text for the field. A label supplied by the hook takes precedence over the language
    ''' table lookup.
    ''' </summary>
    Public ReadOnly Property HireID_ApplicationDateTime_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_ApplicationDateTime), result) Then
                ' GetLanguageString receives the column name as its key and the English caption as
                ' a default to use alongside it.
                result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Three-way decision. Hide and Show from the visibility hook win outright. When the hook
    ''' returns Notspecified, the field is always shown in modes other than View. In View mode it is
    ''' shown only when it holds a value.
    ''' </summary>
    Public ReadOnly Property HireID_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_ApplicationDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' DateTime.MinValue is treated as "no date" because this non-nullable
                            ' field has no other empty marker. In View mode, a field that was
                            ' never set is therefore hidden rather than shown as "01-Jan-01".
                            If HireID_ApplicationDateTime = DateTime.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only if the hook returns an enum value that none of the cases above handle;
            ' such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. When HireID_HireLK is Nothing, the null-conditional read yields a Date?
    ''' without a value, and the property returns that empty value.
    ''' </summary>
    <VSEditor("tblHire", "OfferDate")>
    Public ReadOnly Property HireID_OfferDate As Date?
        Get
            Return If(Bootstrapper.IsDesignMode,
               CDate("01-Jan-2000"),
               HireID_HireLK?.OfferDate)
        End Get
    End Property
    Public ReadOnly Property HireID_OfferDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(HireID_OfferDate), result) Then
                ' Without a value the result stays an empty string, so a missing offer date shows
                ' as blank text rather than a formatted placeholder.
                If HireID_OfferDate.HasValue Then
                    ' String.Format receives the boxed inner Date when HasValue is true, so the
                    ' pattern applies to the date itself. For example, 28 February 2023 becomes
                    ' "28-Feb-23".
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_OfferDate)
                End If
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The hook's label wins; otherwise the language table is queried with key "OfferDate" and the
    ''' default "Offer Date".
    ''' </summary>
    Public ReadOnly Property HireID_OfferDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_OfferDate), result) Then
                result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rules as the application date's visibility, except that emptiness is tested
    ''' with HasValue on the nullable date.
    ''' </summary>
    Public ReadOnly Property HireID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_OfferDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a missing offer date hides the field; in New, Edit and
                            ' other modes it stays visible so the user can see the empty slot.
                            If Not HireID_OfferDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable acceptance date from the hire lookup. It becomes Nothing both when the lookup is
    ''' Nothing and when the stored date is empty.
    ''' </summary>
    <VSEditor("tblHire", "AcceptedDate")>
    Public ReadOnly Property HireID_AcceptedDate As Date?
        Get
            Return If(Bootstrapper.IsDesignMode,
               CDate("01-Jan-2000"),
               HireID_HireLK?.AcceptedDate)
        End Get
    End Property
    Public ReadOnly Property HireID_AcceptedDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(HireID_AcceptedDate), result) Then
                ' The HasValue guard keeps an absent acceptance date as an empty string.
                If HireID_AcceptedDate.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_AcceptedDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_AcceptedDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_AcceptedDate), result) Then
                result = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The hook decides first; with Notspecified, View mode hides the field only when AcceptedDate
    ''' has no value.
    ''' </summary>
    Public ReadOnly Property HireID_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_AcceptedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not HireID_AcceptedDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable finish date read live from the hire lookup, with a placeholder date in design mode.
    ''' </summary>
    <VSEditor("tblHire", "FinishDate")>
    Public ReadOnly Property HireID_FinishDate As Date?
        Get
            Return If(Bootstrapper.IsDesignMode,
               CDate("01-Jan-2000"),
               HireID_HireLK?.FinishDate)
        End Get
    End Property
    Public ReadOnly Property HireID_FinishDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(HireID_FinishDate), result) Then
                ' An empty FinishDate leaves the result as an empty string. Otherwise, 31 December
                ' 2024 would read "31-Dec-24".
                If HireID_FinishDate.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_FinishDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_FinishDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_FinishDate), result) Then
                result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same visibility rules as the other nullable dates, keyed on NameOf(HireID_FinishDate) so the
    ''' hook can target this field.
    ''' </summary>
    Public ReadOnly Property HireID_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_FinishDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not HireID_FinishDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable start date, read from the hire lookup on every call.
    ''' </summary>
    <VSEditor("tblHire", "StartDate")>
    Public ReadOnly Property HireID_StartDate As Date?
        Get
            Return If(Bootstrapper.IsDesignMode,
               CDate("01-Jan-2000"),
               HireID_HireLK?.StartDate)
        End Get
    End Property
    Public ReadOnly Property HireID_StartDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(HireID_StartDate), result) Then
                ' The start date is only formatted when it is present; an absent value leaves the
                ' text empty.
                If HireID_StartDate.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_StartDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_StartDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_StartDate), result) Then
                result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In View mode an empty start date is hidden; in every other mode, and whenever the hook says
    ''' Show, it is displayed.
    ''' </summary>
    Public ReadOnly Property HireID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not HireID_StartDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a non-nullable Guid. In design mode a fixed placeholder Guid is returned. No
    ''' _Formatted companion exists, so display text for this key comes from elsewhere.
    ''' </summary>
    <VSEditor("tblHire", "ServiceType")>
    Public ReadOnly Property HireID_ServiceType As Guid
        Get
            Return If(Bootstrapper.IsDesignMode,
               Guid.Parse("00000000-0000-0000-0000-000000000000"),
               HireID_HireLK?.ServiceType)
        End Get
    End Property
    ''' <summary>
    ''' Label with hook override, falling back to the language key "ServiceType".
    ''' </summary>
    Public ReadOnly Property HireID_ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_ServiceType), result) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Differs from the pattern used for the dates. Under Notspecified, the value is never
    ''' inspected and the result is True in every view mode. Any hook result that is not Hide, Show
    ''' or Notspecified returns False through Case Else.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every case branch in this Select is empty, so whichever ViewMode applies,
                    ' control leaves the Select and reaches the Return True below.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Continued
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                        Case TortenixCoreEnums.ViewModeEnum.New
                        Case TortenixCoreEnums.ViewModeEnum.View
                    End Select
                    ' Because the Guid cannot be Nothing, there is no emptiness test here, and
                    ' View mode shows the field just as the editing modes do.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes, capped at 1000 characters by the attribute's MaxLength. Design mode returns
    ''' a literal placeholder string.
    ''' </summary>
    <VSEditor("tblHire", "Notes", MaxLength:=1000)>
    Public ReadOnly Property HireID_Notes As String
        Get
            Return If(Bootstrapper.IsDesignMode,
              "(Notes Value)",
              HireID_HireLK?.Notes)
        End Get
    End Property
    ''' <summary>
    ''' The language key and the default caption are both "Notes".
    ''' </summary>
    Public ReadOnly Property HireID_Notes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_Notes), result) Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In View mode, Notes is hidden when it is empty; in other modes it is shown so it can be
    ''' filled in.
    ''' </summary>
    Public ReadOnly Property HireID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so both a null
                            ' note and an empty note hide the field, including when the hire
                            ' lookup itself is Nothing.
                            If HireID_Notes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read from the hire lookup. It carries no value when either the lookup or the
    ''' stored reference is absent.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationForm")>
    Public ReadOnly Property HireID_AdditionalInformationForm As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode,
               Guid.Parse("00000000-0000-0000-0000-000000000000"),
               HireID_HireLK?.AdditionalInformationForm)
        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            ' The hook can replace the caption; otherwise the default is "Additional Information
            ' Form".
            If Not UserGetLabelDsc(NameOf(HireID_AdditionalInformationForm), result) Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility in View mode depends on whether this optional Guid has a value; other modes
    ''' always show it unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not HireID_AdditionalInformationForm.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' XML text with a MaxLength of 10000 on the attribute, ten times the limit on the notes
    ''' fields.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property HireID_AdditionalInformationXML As String
        Get
            Return If(Bootstrapper.IsDesignMode,
              "(AdditionalInformationXML Value)",
              HireID_HireLK?.AdditionalInformationXML)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the XML content. The hook can supply its own rendering; otherwise the raw
    ''' value is handed to CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationXML_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(HireID_AdditionalInformationXML), result) Then
                ' Unlike the date formatters, there is no guard before the call, so an empty or
                ' Nothing XML value is passed to FormatXMLContent as it is.
                result = CoreFunctions.FormatXMLContent(HireID_AdditionalInformationXML)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationXML_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_AdditionalInformationXML), result) Then
                ' The default caption spells out "Additional Information XML".
                result = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' View mode hides the field when the XML string is Nothing or empty, using the same string
    ''' comparison as Notes.
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_AdditionalInformationXML))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The comparison tests the raw value, not the formatted text, so
                            ' whitespace-only XML still counts as present.
                            If HireID_AdditionalInformationXML = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ResourceGroup is a non-nullable Guid like ServiceType, and it shares that field's visibility
    ''' rules.
    ''' </summary>
    <VSEditor("tblHire", "ResourceGroup")>
    Public ReadOnly Property HireID_ResourceGroup As Guid
        Get
            Return If(Bootstrapper.IsDesignMode,
               Guid.Parse("00000000-0000-0000-0000-000000000000"),
               HireID_HireLK?.ResourceGroup)
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroup_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_ResourceGroup), result) Then
                ' Language key "ResourceGroup", default "Resource Group".
                result = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified, the field is visible in every ViewMode; only an explicit Hide or an
    ''' unhandled hook result makes it invisible.
    ''' </summary>
    Public ReadOnly Property HireID_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_ResourceGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The case labels are empty, so no mode changes the outcome; each one falls
                    ' through to the Return True that follows the Select.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Continued
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                        Case TortenixCoreEnums.ViewModeEnum.New
                        Case TortenixCoreEnums.ViewModeEnum.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ResourceType is nullable, unlike ResourceGroup, so it can be absent and its visibility
    ''' checks HasValue.
    ''' </summary>
    <VSEditor("tblHire", "ResourceType")>
    Public ReadOnly Property HireID_ResourceType As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode,
               Guid.Parse("00000000-0000-0000-0000-000000000000"),
               HireID_HireLK?.ResourceType)
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_ResourceType), result) Then
                ' Caption key "ResourceType", default "Resource Type".
                result = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In View mode a missing resource type hides the field; otherwise the usual hook-first rules
    ''' apply.
    ''' </summary>
    Public ReadOnly Property HireID_ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_ResourceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not HireID_ResourceType.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer quantity. Design mode shows 1 rather than a placeholder zero.
    ''' </summary>
    <VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property HireID_Quantity As Integer
        Get
            Return If(Bootstrapper.IsDesignMode,
               1,
               HireID_HireLK?.Quantity)
        End Get
    End Property
    Public ReadOnly Property HireID_Quantity_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_Quantity), result) Then
                ' The key and the default caption are both "Quantity".
                result = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Zero is the "empty" marker for this integer. Under Notspecified in View mode, a quantity of
    ''' 0 hides the field, while 1 or any negative number shows it.
    ''' </summary>
    Public ReadOnly Property HireID_Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Quantity))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' This test compares the value exactly, so only a quantity of 0 hides
                            ' the field.
                            If HireID_Quantity = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read from the hire lookup; it has no value when nothing is recorded or the
    ''' lookup is Nothing.
    ''' </summary>
    <VSEditor("tblHire", "Booker")>
    Public ReadOnly Property HireID_Booker As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode,
               Guid.Parse("00000000-0000-0000-0000-000000000000"),
               HireID_HireLK?.Booker)
        End Get
    End Property
    ''' <summary>
    ''' The hook label wins; otherwise the language key "Booker" is used with the same default.
    ''' </summary>
    Public ReadOnly Property HireID_Booker_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_Booker), result) Then
                result = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In View mode an unset Booker hides the field.
    ''' </summary>
    Public ReadOnly Property HireID_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Booker))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not HireID_Booker.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the debtor, read live from the lookup with a design-mode placeholder Guid.
    ''' </summary>
    <VSEditor("tblHire", "Debtor")>
    Public ReadOnly Property HireID_Debtor As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode,
               Guid.Parse("00000000-0000-0000-0000-000000000000"),
               HireID_HireLK?.Debtor)
        End Get
    End Property
    Public ReadOnly Property HireID_Debtor_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_Debtor), result) Then
                ' Key and default are both "Debtor".
                result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Follows the same HasValue-based View-mode rule as Booker, keyed on NameOf(HireID_Debtor).
    ''' </summary>
    Public ReadOnly Property HireID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not HireID_Debtor.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable notification date from the hire lookup.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestNotificationDate")>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate As Date?
        Get
            Return If(Bootstrapper.IsDesignMode,
               CDate("01-Jan-2000"),
               HireID_HireLK?.LeaveRequestNotificationDate)
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(HireID_LeaveRequestNotificationDate), result) Then
                ' An absent notification date yields an empty string. A present one, such as 1
                ' July 2024, yields "01-Jul-24".
                If HireID_LeaveRequestNotificationDate.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_LeaveRequestNotificationDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_LeaveRequestNotificationDate), result) Then
                ' The default caption here is the single word "Notification", shorter than the
                ' column name used as the key.
                result = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In View mode the field is shown only when the notification date has a value; in other modes
    ''' it is shown unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_LeaveRequestNotificationDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not HireID_LeaveRequestNotificationDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable leave-request date, read from the hire lookup on each access.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestDate")>
    Public ReadOnly Property HireID_LeaveRequestDate As Date?
        Get
            Return If(Bootstrapper.IsDesignMode,
               CDate("01-Jan-2000"),
               HireID_HireLK?.LeaveRequestDate)
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestDate_Formatted As String
        Get
            Dim result As String = ""
            ' The formatting hook is tried first; the culture-based "dd-MMM-yy" fallback only runs
            ' when the hook declines and a date is present.
            If Not UserGetFormattedValue(NameOf(HireID_LeaveRequestDate), result) Then
                If HireID_LeaveRequestDate.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_LeaveRequestDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_LeaveRequestDate), result) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In View mode the field is hidden when LeaveRequestDate is empty.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_LeaveRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not HireID_LeaveRequestDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text capped at 1000 characters, matching the limit on Notes.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveRequestInfo As String
        Get
            Return If(Bootstrapper.IsDesignMode,
              "(LeaveRequestInfo Value)",
              HireID_HireLK?.LeaveRequestInfo)
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_LeaveRequestInfo), result) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In View mode the field is hidden when LeaveRequestInfo is empty.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_LeaveRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The comparison with "" also matches Nothing, so a missing lookup
                            ' hides the field in View mode.
                            If HireID_LeaveRequestInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text capped at 1000 characters. Design mode returns a literal placeholder naming the
    ''' field.
    ''' </summary>
    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveReasonInfo As String
        Get
            Return If(Bootstrapper.IsDesignMode,
              "(LeaveReasonInfo Value)",
              HireID_HireLK?.LeaveReasonInfo)
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveReasonInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(HireID_LeaveReasonInfo), result) Then
                ' Caption key "LeaveReasonInfo", default "Leave Reason Info".
                result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same text-field visibility rule as LeaveRequestInfo: an empty string or Nothing hides the
    ''' field in View mode only.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If HireID_LeaveReasonInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' This return is only reached when the hook's result matches none of the three handled
            ' values.
            Return False
        End Get
    End Property

#End Region

End Class
