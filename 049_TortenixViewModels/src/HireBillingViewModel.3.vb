' Exposes read-only, display-ready views of the hire record that this billing item points at, so a
' view can show hire fields beside the billing data. Each hire column comes as a group: a value
' property that reads from the related model returned by HireID_HireLK, plus _Label, usually
' _Visible and sometimes _Formatted companions that call back into that value property. Every
' companion first asks a hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility)
' keyed by the literal "HireID_" plus the column name, and uses its built-in behaviour only when
' the hook declines. In design mode the value properties return fixed placeholders instead of
' touching the related model. Nothing is stored here; each value read goes through HireID_HireLK
' again.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class HireBillingViewModel
    Inherits ListModifyItemBaseViewModel

#Region "HireID..."

    ''' <summary>
    ''' The attribute ties this property to the ApplicationDate column of tblHire. The companions
    ''' below pass the literal "HireID_ApplicationDate" to the hooks, so renaming the property also
    ''' means updating those strings, or the hooks will be asked about a different key.
    ''' </summary>
    <VSEditor("tblHire", "ApplicationDate")>
    Public ReadOnly Property HireID_ApplicationDate() As Date
        Get
            ' In design mode a fixed date is returned so a designer can render the field without a
            ' loaded hire. CDate parses the literal text at run time.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The related hire is read once into a local so the null check and the member read
            ' below use the same instance.
            Dim RelatedModel = HireID_HireLK
            ' With no related hire this non-nullable Date getter returns Nothing, which VB turns
            ' into Date.MinValue rather than null. The _Visible check below relies on that value
            ' to treat the field as empty.
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.ApplicationDate
        End Get
    End Property
    ''' <summary>
    ''' Text shown for the application date, with a user-defined format taking precedence over the
    ''' built-in one.
    ''' </summary>
    Public ReadOnly Property HireID_ApplicationDate_Formatted As String
        Get
            Dim FormattedValue = ""
            ' The hook gets the first say. When it returns True, whatever it leaves in
            ' FormattedValue is returned unchanged and the built-in format is skipped.
            If Not UserGetFormattedValue("HireID_ApplicationDate", FormattedValue) Then
                ' The fallback uses the current UI culture: two-digit day, the culture's
                ' abbreviated month name and a two-digit year. Because the date is not nullable
                ' there is no HasValue guard, so a missing hire formats Date.MinValue here instead
                ' of giving an empty string.
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ApplicationDate)
            End If
            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Caption for the field: a user-defined label wins; otherwise GetTextString is asked with the
    ''' bare column name as key and the English caption as its default text.
    ''' </summary>
    Public ReadOnly Property HireID_ApplicationDate_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_ApplicationDate", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("ApplicationDate", "Application Date")
            End If
            Return LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the application date is shown, driven by the enum that
    ''' UserCodeCheckVisibility returns for this field's key.
    ''' </summary>
    Public ReadOnly Property HireID_ApplicationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ApplicationDate")
                ' NotDefined hides the field outright, and ForceVisible shows it whatever its
                ' value.
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                ' IsEmpty shows the field in every mode except View, where it is hidden when the
                ' value counts as empty.
                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' Date.MinValue counts as empty, which covers both a hire with no
                        ' application date set and a missing related hire.
                        If HireID_ApplicationDate = Date.MinValue Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            ' Any enum value not matched above falls through to here and hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AcceptedDate is nullable, so unlike ApplicationDate a missing hire or an unset date comes
    ''' back as null rather than Date.MinValue.
    ''' </summary>
    <VSEditor("tblHire", "AcceptedDate")>
    Public ReadOnly Property HireID_AcceptedDate() As Date?
        Get
            ' The design-time Date is widened to Date? on return.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                ' Return Nothing here yields a null Date?, which the HasValue checks in the
                ' companions treat as empty.
                Return Nothing
            End If
            Return RelatedModel.AcceptedDate
        End Get
    End Property
    ''' <summary>
    ''' Formatted accepted date, with the hook's value taking precedence.
    ''' </summary>
    Public ReadOnly Property HireID_AcceptedDate_Formatted As String
        Get
            Dim FormattedValue = ""
            If Not UserGetFormattedValue("HireID_AcceptedDate", FormattedValue) Then
                ' Only a date with a value is formatted; a null date leaves FormattedValue as the
                ' empty string it started as.
                If HireID_AcceptedDate.HasValue Then
                    ' The same culture-aware day, abbreviated-month and two-digit-year pattern as
                    ' the application date.
                    FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_AcceptedDate)
                End If
            End If
            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property HireID_AcceptedDate_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_AcceptedDate", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("AcceptedDate", "Accepted Date")
            End If
            Return LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the accepted date follows the same enum rules as the other fields.
    ''' </summary>
    Public ReadOnly Property HireID_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AcceptedDate")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' A null accepted date hides the field in View mode; in other modes it
                        ' stays visible even when null.
                        If HireID_AcceptedDate.HasValue = False Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' CancelledDate follows the same nullable pattern as AcceptedDate: null when the hire is
    ''' missing or the date is unset.
    ''' </summary>
    <VSEditor("tblHire", "CancelledDate")>
    Public ReadOnly Property HireID_CancelledDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.CancelledDate
        End Get
    End Property
    Public ReadOnly Property HireID_CancelledDate_Formatted As String
        Get
            Dim FormattedValue = ""
            If Not UserGetFormattedValue("HireID_CancelledDate", FormattedValue) Then
                ' As with the accepted date, a null cancelled date gives an empty string rather
                ' than a formatted default.
                If HireID_CancelledDate.HasValue Then
                    FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_CancelledDate)
                End If
            End If
            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property HireID_CancelledDate_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_CancelledDate", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("CancelledDate", "Cancelled Date")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_CancelledDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_CancelledDate")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode a cancelled date that has no value hides the field; any
                        ' value shows it.
                        If HireID_CancelledDate.HasValue = False Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a non-nullable Guid, so a missing related hire gives Guid's default value
    ''' rather than null.
    ''' </summary>
    <VSEditor("tblHire", "ServiceType")>
    Public ReadOnly Property HireID_ServiceType() As Guid
        Get
            ' Design mode returns a fixed placeholder Guid instead of reading a hire.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.ServiceType
        End Get
    End Property
    ''' <summary>
    ''' ServiceType has only a label and a visibility rule here; its raw Guid is what any display
    ''' would get.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceType_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_ServiceType", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ServiceType")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                ' Under IsEmpty both branches return True, so the service type shows in every mode
                ' whatever Guid it holds, including the default from a missing hire.
                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' HireType holds a one-character code, as the MaxLength of 1 on the attribute states;
    ''' _Formatted turns it into readable text.
    ''' </summary>
    <VSEditor("tblHire", "HireType", MaxLength:=1)>
    Public ReadOnly Property HireID_HireType() As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time code "C" is one of the codes the formatter below maps.
                Return "C"
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            ' The raw code is passed through unchanged; mapping to text happens only in
            ' HireID_HireType_Formatted.
            Return RelatedModel.HireType
        End Get
    End Property
    Public ReadOnly Property HireID_HireType_Formatted As String
        Get
            Dim FormattedValue = ""
            ' A hook-supplied format replaces the code table below entirely.
            If Not UserGetFormattedValue("HireID_HireType", FormattedValue) Then
                ' A null code, including the one returned for a missing hire, gives an empty
                ' string before the Select Case runs.
                If HireID_HireType Is Nothing Then
                    FormattedValue = ""
                Else
                    ' Each known one-letter code maps to fixed display text; for example "X"
                    ' becomes "Pupil via School" and "O" becomes "Organisation". Any code not
                    ' listed falls to Case Else and shows as empty.
                    Select Case HireID_HireType
                        Case "C"
                            FormattedValue = "Centre  "
                        Case "G"
                            FormattedValue = "Group"
                        Case "O"
                            FormattedValue = "Organisation"
                        Case "P"
                            FormattedValue = "Pupil"
                        Case "S"
                            FormattedValue = "School"
                        Case "T"
                            FormattedValue = "Teacher  "
                        Case "X"
                            FormattedValue = "Pupil via School"
                        Case Else
                            FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property HireID_HireType_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_HireType", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("HireType", "Hire Type")
            End If
            Return LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the hire type, evaluated against the raw code rather than the formatted text.
    ''' </summary>
    Public ReadOnly Property HireID_HireType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_HireType")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' VB's = operator treats Nothing and "" as equal, so both a missing hire
                        ' and an empty code hide the field in View mode.
                        If HireID_HireType = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' HireNotes is free text capped at 255 characters by the attribute; it is shown raw, with no
    ''' formatted companion.
    ''' </summary>
    <VSEditor("tblHire", "HireNotes", MaxLength:=255)>
    Public ReadOnly Property HireID_HireNotes() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(HireNotes Value)"
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            ' The notes are returned as stored; a missing hire gives Nothing.
            Return RelatedModel.HireNotes
        End Get
    End Property
    Public ReadOnly Property HireID_HireNotes_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_HireNotes", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("HireNotes", "Hire Notes")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_HireNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_HireNotes")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' As with the hire type, Nothing and "" both count as empty here, so notes
                        ' that are null or blank are hidden in View mode.
                        If HireID_HireNotes = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AdditionalInformationForm is a nullable Guid, so a missing hire or an unset form both read
    ''' as null.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationForm")>
    Public ReadOnly Property HireID_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationForm_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_AdditionalInformationForm", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AdditionalInformationForm")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' A form reference that is null hides the field in View mode.
                        If HireID_AdditionalInformationForm.HasValue = False Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AdditionalInformationXML is a text column capped at 10000 characters; it is displayed
    ''' through the XML formatter below rather than raw.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property HireID_AdditionalInformationXML() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AdditionalInformationXML Value)"
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.AdditionalInformationXML
        End Get
    End Property
    ''' <summary>
    ''' Formatted XML text, with the hook's value taking precedence.
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationXML_Formatted As String
        Get
            Dim FormattedValue = ""
            If Not UserGetFormattedValue("HireID_AdditionalInformationXML", FormattedValue) Then
                ' Formatting is delegated to CoreFunctions.FormatXMLContent with the raw text,
                ' which can be Nothing when the hire is missing; no null guard is applied here.
                FormattedValue = Tortenix.Core.CoreFunctions.FormatXMLContent(HireID_AdditionalInformationXML)
            End If
            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationXML_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_AdditionalInformationXML", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AdditionalInformationXML")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' Emptiness is judged on the raw XML, not the formatted text: Nothing or
                        ' "" hides the field in View mode.
                        If HireID_AdditionalInformationXML = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ResourceGroup is a non-nullable Guid; a missing hire gives Guid's default value rather than
    ''' null.
    ''' </summary>
    <VSEditor("tblHire", "ResourceGroup")>
    Public ReadOnly Property HireID_ResourceGroup() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.ResourceGroup
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroup_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_ResourceGroup", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("ResourceGroup", "Resource Group")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ResourceGroup")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                ' Under IsEmpty both branches return True, so the resource group is always shown
                ' regardless of its value.
                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Quantity is a non-nullable Integer, so a missing hire reads as 0.
    ''' </summary>
    <VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property HireID_Quantity() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time value of 1 passes the View-mode emptiness check below, where 0
                ' would hide the field.
                Return 1
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.Quantity
        End Get
    End Property
    Public ReadOnly Property HireID_Quantity_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_Quantity", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("Quantity", "Quantity")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Quantity")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' For an Integer, Nothing means 0, so a quantity of 0 and a missing hire
                        ' both hide the field in View mode; a quantity of 3, for example, shows
                        ' it.
                        If HireID_Quantity = Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Booker is a nullable Guid; null means either no booker on the hire or no related hire at
    ''' all.
    ''' </summary>
    <VSEditor("tblHire", "Booker")>
    Public ReadOnly Property HireID_Booker() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.Booker
        End Get
    End Property
    Public ReadOnly Property HireID_Booker_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_Booker", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Booker")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' A null booker hides the field in View mode only.
                        If HireID_Booker.HasValue = False Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' HirerID is a non-nullable Guid, so a missing hire yields Guid's default value rather than
    ''' null.
    ''' </summary>
    <VSEditor("tblHire", "HirerID")>
    Public ReadOnly Property HireID_HirerID() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.HirerID
        End Get
    End Property
    Public ReadOnly Property HireID_HirerID_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_HirerID", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("HirerID", "Hirer ID")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_HirerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_HirerID")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                ' Under IsEmpty the hirer ID is shown in every mode, since both branches return
                ' True.
                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PupilID is a nullable Guid; null covers both a hire with no pupil and a missing hire.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")>
    Public ReadOnly Property HireID_PupilID() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.PupilID
        End Get
    End Property
    Public ReadOnly Property HireID_PupilID_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_PupilID", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_PupilID")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode a null pupil reference hides the field.
                        If HireID_PupilID.HasValue = False Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ApplyVAT is a non-nullable Boolean; design mode and a missing hire both return Nothing,
    ''' which VB turns into False.
    ''' </summary>
    <VSEditor("tblHire", "ApplyVAT")>
    Public ReadOnly Property HireID_ApplyVAT() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.ApplyVAT
        End Get
    End Property
    Public ReadOnly Property HireID_ApplyVAT_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_ApplyVAT", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("ApplyVAT", "Apply VAT")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_ApplyVAT_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ApplyVAT")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                ' Under IsEmpty the flag is always shown, so a False value is displayed rather
                ' than treated as empty.
                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ActivityRate is a nullable Guid, so null means no rate set or no related hire.
    ''' </summary>
    <VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property HireID_ActivityRate() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.ActivityRate
        End Get
    End Property
    Public ReadOnly Property HireID_ActivityRate_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_ActivityRate", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ActivityRate")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' A null activity rate hides the field in View mode.
                        If HireID_ActivityRate.HasValue = False Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Status is a one-character code capped by MaxLength 1; HireID_Status_Formatted maps it to
    ''' text.
    ''' </summary>
    <VSEditor("tblHire", "Status", MaxLength:=1)>
    Public ReadOnly Property HireID_Status() As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time code "A" is one of the codes mapped below.
                Return "A"
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.Status
        End Get
    End Property
    Public ReadOnly Property HireID_Status_Formatted As String
        Get
            Dim FormattedValue = ""
            If Not UserGetFormattedValue("HireID_Status", FormattedValue) Then
                ' A null status, including the one returned for a missing hire, gives an empty
                ' string before the mapping runs.
                If HireID_Status Is Nothing Then
                    FormattedValue = ""
                Else
                    ' Four codes are mapped: for example "A" becomes "Accepted" and "R" becomes
                    ' "Requested". Any other code shows as empty.
                    Select Case HireID_Status
                        Case "A"
                            FormattedValue = "Accepted"
                        Case "C"
                            FormattedValue = "Cancelled"
                        Case "O"
                            FormattedValue = "Offered"
                        Case "R"
                            FormattedValue = "Requested"
                        Case Else
                            FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property HireID_Status_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_Status", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' Emptiness is tested on the raw code, so Nothing or "" hides the status
                        ' in View mode even though an unmapped code would also format as empty yet
                        ' stay visible.
                        If HireID_Status = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tags is free text capped at 4000 characters and is shown raw.
    ''' </summary>
    <VSEditor("tblHire", "Tags", MaxLength:=4000)>
    Public ReadOnly Property HireID_Tags() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.Tags
        End Get
    End Property
    Public ReadOnly Property HireID_Tags_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_Tags", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property HireID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Tags")
                Case CheckVisibilityEnum.NotDefined
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.IsEmpty
                    ' #### Is Empty Code
                    If ViewMode = ViewModeEnum.View Then
                        ' Null or blank tags hide the field in View mode, because VB's = treats
                        ' Nothing as equal to "".
                        If HireID_Tags = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True

                    End If 'viewmode check
                    ' #### Is Empty Code

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute points at the FirstName column of tblContact, yet the value is still read from
    ''' the same related model as the hire fields, so that model must expose FirstName; the cap is
    ''' 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_FirstName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If
            Dim RelatedModel = HireID_HireLK
            If (RelatedModel Is Nothing) Then
                Return Nothing
            End If
            Return RelatedModel.FirstName
        End Get
    End Property
    ''' <summary>
    ''' Caption for the first name, resolved like the other labels: the hook first, then
    ''' GetTextString with the column name as key and "First Name" as the default.
    ''' </summary>
    Public ReadOnly Property HireID_FirstName_Label As String
        Get
            Dim LabelValue = ""
            If Not UserGetLabelDsc("HireID_FirstName", LabelValue) Then
                LabelValue = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return LabelValue
        End Get
    End Property

#End Region

End Class
